' Keeps a queue of up to six task and trial-number pairs in numbered application settings slots,
' and records session details picked from combo boxes. Adding a task raises GQueCount, fills the
' slot matching the new count, rebuilds list7 and list8 from those slots and saves the settings.
' Starting needs at least one queued entry, then advances CurrentQuePosition and navigates to the
' start page. Each combo-box handler copies its selection into two shared variables.
Imports MahApps.Metro.Controls
Imports System.Threading
Imports MahApps.Metro
Imports System.IO
Imports Phidget22
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls


Partial Public Class MenuScreen
    Inherits Page

    Private Sub But_AddtoQueue_Click(sender As Object, e As RoutedEventArgs) Handles But_AddtoQueue.Click

        ' This runs before the checks below, so it happens on every click, including clicks that
        ' add nothing.
        ClearBB = True                      'start recording of brainboard puts to file..

        If currentlyselectedtask <> "" Then
            ' Val returns 0 for blank text or text that does not begin with a number, so such
            ' trial counts are ignored; "3x" gives 3 and passes.
            If Val(currentlyselectedtrialnum) > 0 Then

                ' Only six slots exist, so the count stays between 0 and 6; the increment on the
                ' next line only happens below the cap.
                If My.Settings.GQueCount >= 6 Then MsgBox("Maximum number of tasks (6) has been reached") : Exit Sub
                If My.Settings.GQueCount < 6 Then My.Settings.GQueCount = (My.Settings.GQueCount + 1)
                ' The slot written is the new count: with two entries queued, GQueCount becomes 3
                ' and slot 3 receives this task, keeping entries in the order they were added.
                Select Case My.Settings.GQueCount

                    'I could make this 2D array, but then can't use unique settings labels...?
                    Case 1
                        My.Settings.QueName1 = currentlyselectedtask
                        My.Settings.QueTrialNum1 = currentlyselectedtrialnum
                    Case 2
                        My.Settings.QueName2 = currentlyselectedtask
                        My.Settings.QueTrialNum2 = currentlyselectedtrialnum
                    Case 3
                        My.Settings.QueName3 = currentlyselectedtask
                        My.Settings.QueTrialNum3 = currentlyselectedtrialnum
                    Case 4
                        My.Settings.QueName4 = currentlyselectedtask
                        My.Settings.QueTrialNum4 = currentlyselectedtrialnum
                    Case 5
                        My.Settings.QueName5 = currentlyselectedtask
                        My.Settings.QueTrialNum5 = currentlyselectedtrialnum
                    Case 6
                        My.Settings.QueName6 = currentlyselectedtask
                        My.Settings.QueTrialNum6 = currentlyselectedtrialnum
                End Select
                redrawlist7()

                My.Settings.Save()
            End If
        End If

    End Sub


    ''' <summary>
    ''' The lists are cleared and rebuilt from slots 1 to GQueCount, so item i of list7 and item i
    ''' of list8 always describe the same entry; with a count of 0 both lists end empty.
    ''' </summary>
    Private Sub redrawlist7()
        list7.Clear() 'clear everything and re-add the queued tasks
        list8.Clear() 'clear everything and re-add the queued trial numbers
        For newelement As Integer = 1 To My.Settings.GQueCount
            Select Case newelement
                Case 1
                    list7.Add(My.Settings.QueName1)
                    list8.Add(My.Settings.QueTrialNum1)
                Case 2
                    list7.Add(My.Settings.QueName2)
                    list8.Add(My.Settings.QueTrialNum2)
                Case 3
                    list7.Add(My.Settings.QueName3)
                    list8.Add(My.Settings.QueTrialNum3)
                Case 4
                    list7.Add(My.Settings.QueName4)
                    list8.Add(My.Settings.QueTrialNum4)
                Case 5
                    list7.Add(My.Settings.QueName5)
                    list8.Add(My.Settings.QueTrialNum5)
                Case 6
                    list7.Add(My.Settings.QueName6)
                    list8.Add(My.Settings.QueTrialNum6)
            End Select

        Next
    End Sub

    Private Sub But_Start_Click(sender As Object, e As RoutedEventArgs) Handles But_Start.Click

        ' An empty queue blocks the start; for example, a position of 0 becomes 1 before
        ' navigation.
        If My.Settings.GQueCount > 0 Then
            CurrentQuePosition = CurrentQuePosition + 1
            SessionMode = "Set"

            NavigationService.Navigate(New Uri("StartPage.xaml", UriKind.Relative))
            Call ClearPriors()
        Else
            MsgBox("Select and add tasks to queue.")
        End If

    End Sub

    Private Sub cbexp_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbexp.SelectionChanged
        selectedexperimenter = cbexp.SelectedItem
        PIV_Experimenter = cbexp.SelectedItem
    End Sub

    Private Sub cbloc_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbloc.SelectionChanged
        selectedlocation = cbloc.SelectedItem
        PIV_Location = cbloc.SelectedItem
    End Sub


    Private Sub cbcrowdsize_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbcrowdsize.SelectionChanged
        Selectedcrowdsize = cbcrowdsize.SelectedItem
        PIV_Crowdsize = cbcrowdsize.SelectedItem
    End Sub


    Private Sub cbweather_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbweather.SelectionChanged
        Selectedweather = cbweather.SelectedItem
        PIV_Weather = cbweather.SelectedItem
    End Sub


    Private Sub cbcrowdact_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbcrowdact.SelectionChanged
        Selectedcrowdactivity = cbcrowdact.SelectedItem
        PIV_CrowdActivity = cbcrowdact.SelectedItem
    End Sub


    Private Sub cbtemperature_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbtemperature.SelectionChanged
        ' This handler reads SelectedValue rather than SelectedItem and also stores the value in
        ' settings, though no Save call follows here.
        SelectedTemperature = cbtemperature.SelectedValue
        PIV_Temperature = cbtemperature.SelectedValue
        My.Settings.Temperature = SelectedTemperature
    End Sub

    ''' <summary>
    ''' Hides all six DVB elements and resets DVLeftToSave to 0 in one step; this file gives the
    ''' method no Handles clause.
    ''' </summary>
    Private Sub Button_Click_1(sender As Object, e As RoutedEventArgs)
        DVB1.Visibility = Visibility.Hidden
        DVB2.Visibility = Visibility.Hidden
        DVB3.Visibility = Visibility.Hidden
        DVB4.Visibility = Visibility.Hidden
        DVB5.Visibility = Visibility.Hidden
        DVB6.Visibility = Visibility.Hidden
        DVLeftToSave = 0
    End Sub


End Class

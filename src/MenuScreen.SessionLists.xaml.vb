' Keeps several short lists of text entries in numbered application settings, each paired with a
' count setting, and mirrors them into on-page lists. Each add handler raises its count, writes
' the textbox text into the slot with that number, then calls a redraw routine that rebuilds the
' shown list from slot 1 up to the count. The matching clear handler blanks every slot, zeroes the
' count and saves. Preset handlers overwrite subject slots and set G1Count before calling
' redrawlist. The tree handlers load a page into settingsframe and record a label in
' selectedbutton, and the queue handler wipes both in-memory and saved queue state.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Threading

Partial Public Class MenuScreen
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Blanks the three experimenter settings, zeroes G2Count and empties list2, then saves so the
    ''' reset survives a restart.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As RoutedEventArgs)
        My.Settings.Experimenter1 = ""
        My.Settings.Experimenter2 = ""
        My.Settings.Experimenter3 = ""
        My.Settings.G2Count = 0
        list2.Clear()
        My.Settings.Save()
    End Sub

    Private Sub ButPreset1_Click(sender As Object, e As RoutedEventArgs) Handles ButPreset1.Click
        ' Each preset empties lst1 first, overwrites Subject1 onward and sets G1Count to the
        ' number of slots it wrote (11 here) before redrawlist runs; slots above that count are
        ' not touched by this handler.
        lst1.Clear()
        My.Settings.Subject1 = "Hank"
        My.Settings.Subject2 = "Optimus"
        My.Settings.Subject3 = "Kathy"
        My.Settings.Subject4 = "Cashew"
        My.Settings.Subject5 = "Nana"
        My.Settings.Subject6 = "Magadi"
        My.Settings.Subject7 = "Kibali"
        My.Settings.Subject8 = "Eli"
        My.Settings.Subject9 = "Susie"
        My.Settings.Subject10 = "Patrick"
        My.Settings.Subject11 = "Cookie"
        My.Settings.G1Count = 11
        redrawlist()
    End Sub

    Private Sub ButPreset2_Click(sender As Object, e As RoutedEventArgs) Handles ButPreset2.Click
        ' Same pattern with thirteen slots, so G1Count is set to 13 to match the highest slot
        ' written.
        lst1.Clear()
        My.Settings.Subject1 = "Azizi"
        My.Settings.Subject2 = "Amare"
        My.Settings.Subject3 = "Mosi"
        My.Settings.Subject4 = "Umande"
        My.Settings.Subject5 = "Kwan"
        My.Settings.Subject6 = "Rollie"
        My.Settings.Subject7 = "Patty"
        My.Settings.Subject8 = "Nayembi"
        My.Settings.Subject9 = "Bella"
        My.Settings.Subject10 = "Mondika"
        My.Settings.Subject11 = "Djeke"
        My.Settings.Subject12 = "Bahati"
        My.Settings.Subject13 = "Bana"
        My.Settings.G1Count = 13
        redrawlist()
    End Sub

    Private Sub ButPreset3_Click(sender As Object, e As RoutedEventArgs) Handles ButPreset3.Click
        ' Same pattern again, thirteen slots and G1Count 13.
        lst1.Clear()
        My.Settings.Subject1 = "Akita"
        My.Settings.Subject2 = "Kuma"
        My.Settings.Subject3 = "Miyagi"
        My.Settings.Subject4 = "Izumi"
        My.Settings.Subject5 = "Iwaki"
        My.Settings.Subject6 = "Ono"
        My.Settings.Subject7 = "Otaru"
        My.Settings.Subject8 = "Nagoya"
        My.Settings.Subject9 = "Nara"
        My.Settings.Subject10 = "Mito"
        My.Settings.Subject11 = "Yuki"
        My.Settings.Subject12 = "Nikko"
        My.Settings.Subject13 = "Ozu"
        My.Settings.G1Count = 13
        redrawlist()
    End Sub

    Private Sub ButAddLoc_Click(sender As Object, e As RoutedEventArgs)
        ' Only fully empty text is rejected; text made only of spaces passes this check and is
        ' stored as an entry.
        If TBoxAddLoc.Text = "" Then Exit Sub
        ' The count is raised first and then used as the slot number, so slot N holds the Nth
        ' entry. Example: with G3Count at 4 it becomes 5 and the text goes into Location5.
        My.Settings.G3Count = My.Settings.G3Count + 1
        Select Case My.Settings.G3Count
            Case 1 : My.Settings.Location1 = TBoxAddLoc.Text
            Case 2 : My.Settings.Location2 = TBoxAddLoc.Text
            Case 3 : My.Settings.Location3 = TBoxAddLoc.Text
            Case 4 : My.Settings.Location4 = TBoxAddLoc.Text
            Case 5 : My.Settings.Location5 = TBoxAddLoc.Text
            Case 6 : My.Settings.Location6 = TBoxAddLoc.Text
            Case 7 : My.Settings.Location7 = TBoxAddLoc.Text
            Case 8 : My.Settings.Location8 = TBoxAddLoc.Text
            Case 9 : My.Settings.Location9 = TBoxAddLoc.Text
            Case 10 : My.Settings.Location10 = TBoxAddLoc.Text
            Case 11 : My.Settings.Location11 = TBoxAddLoc.Text
            Case 12 : My.Settings.Location12 = TBoxAddLoc.Text
            Case 13 : My.Settings.Location13 = TBoxAddLoc.Text
            Case 14 : My.Settings.Location14 = TBoxAddLoc.Text
            Case 15 : My.Settings.Location15 = TBoxAddLoc.Text
            ' Past the fifteenth slot the count is stepped back. Example: with 15 stored, the
            ' increment gives 16, this case restores 15 and shows the message, and no slot is
            ' written, so the list keeps its fifteen entries.
            Case Is >= 16 : My.Settings.G3Count = My.Settings.G3Count - 1 : MsgBox("Maximum number of locations (15) has been reached")
        End Select
        ' The redraw blanks TBoxAddLoc, which is why the text was copied into its slot before this
        ' call; Save then persists both the slot and the new count, and focus returns to the
        ' textbox for the next entry.
        redrawlist3()
        My.Settings.Save()
        TBoxAddLoc.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds list3 from scratch so it matches the saved slots: it empties the list and appends
    ''' Location1 through the slot numbered G3Count in order. With G3Count at 0 the loop body never
    ''' runs and list3 stays empty. It also blanks the add textbox.
    ''' </summary>
    Private Sub redrawlist3()
        TBoxAddLoc.Text = ""
        list3.Clear()
        ' Indices above 15 match no case and add nothing, so at most fifteen entries are shown.
        For index As Integer = 1 To My.Settings.G3Count
            Select Case index
                Case 1 : list3.Add(My.Settings.Location1)
                Case 2 : list3.Add(My.Settings.Location2)
                Case 3 : list3.Add(My.Settings.Location3)
                Case 4 : list3.Add(My.Settings.Location4)
                Case 5 : list3.Add(My.Settings.Location5)
                Case 6 : list3.Add(My.Settings.Location6)
                Case 7 : list3.Add(My.Settings.Location7)
                Case 8 : list3.Add(My.Settings.Location8)
                Case 9 : list3.Add(My.Settings.Location9)
                Case 10 : list3.Add(My.Settings.Location10)
                Case 11 : list3.Add(My.Settings.Location11)
                Case 12 : list3.Add(My.Settings.Location12)
                Case 13 : list3.Add(My.Settings.Location13)
                Case 14 : list3.Add(My.Settings.Location14)
                Case 15 : list3.Add(My.Settings.Location15)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Blanks all fifteen location slots as well as zeroing G3Count, so later adds start again at
    ''' Location1 over empty slots; then list3 is emptied and the result saved.
    ''' </summary>
    Private Sub ButLocClear_Click(sender As Object, e As RoutedEventArgs) Handles ButLocClear.Click
        My.Settings.Location1 = ""
        My.Settings.Location2 = ""
        My.Settings.Location3 = ""
        My.Settings.Location4 = ""
        My.Settings.Location5 = ""
        My.Settings.Location6 = ""
        My.Settings.Location7 = ""
        My.Settings.Location8 = ""
        My.Settings.Location9 = ""
        My.Settings.Location10 = ""
        My.Settings.Location11 = ""
        My.Settings.Location12 = ""
        My.Settings.Location13 = ""
        My.Settings.Location14 = ""
        My.Settings.Location15 = ""
        My.Settings.G3Count = 0
        list3.Clear()
        My.Settings.Save()
    End Sub

    Private Sub ButAddCrowd_Click(sender As Object, e As RoutedEventArgs)
        ' Same add pattern as for locations but with eight slots; empty text is ignored.
        If TBoxAddCrowd.Text = "" Then Exit Sub
        My.Settings.G4Count = My.Settings.G4Count + 1
        Select Case My.Settings.G4Count
            Case 1 : My.Settings.Crowdsize1 = TBoxAddCrowd.Text
            Case 2 : My.Settings.Crowdsize2 = TBoxAddCrowd.Text
            Case 3 : My.Settings.Crowdsize3 = TBoxAddCrowd.Text
            Case 4 : My.Settings.Crowdsize4 = TBoxAddCrowd.Text
            Case 5 : My.Settings.Crowdsize5 = TBoxAddCrowd.Text
            Case 6 : My.Settings.Crowdsize6 = TBoxAddCrowd.Text
            Case 7 : My.Settings.Crowdsize7 = TBoxAddCrowd.Text
            Case 8 : My.Settings.Crowdsize8 = TBoxAddCrowd.Text
            ' At nine the count is stepped back. Example: eight stored, the increment gives 9,
            ' this case restores 8 and shows the message, and nothing is written.
            Case Is >= 9 : My.Settings.G4Count = My.Settings.G4Count - 1 : MsgBox("Maximum number of crowdsizes (8) has been reached")
        End Select
        ' The redraw blanks TBoxAddCrowd after the text is already in its slot, then slot and
        ' count are saved and focus goes back to the textbox.
        redrawlist4()
        My.Settings.Save()
        TBoxAddCrowd.Focus()
    End Sub


    ''' <summary>
    ''' Rebuilds list4 from Crowdsize1 up to the slot numbered G4Count; indices above 8 add nothing,
    ''' and a count of 0 leaves the list empty.
    ''' </summary>
    Private Sub redrawlist4()
        TBoxAddCrowd.Text = ""
        list4.Clear()
        For index As Integer = 1 To My.Settings.G4Count
            Select Case index
                Case 1 : list4.Add(My.Settings.Crowdsize1)
                Case 2 : list4.Add(My.Settings.Crowdsize2)
                Case 3 : list4.Add(My.Settings.Crowdsize3)
                Case 4 : list4.Add(My.Settings.Crowdsize4)
                Case 5 : list4.Add(My.Settings.Crowdsize5)
                Case 6 : list4.Add(My.Settings.Crowdsize6)
                Case 7 : list4.Add(My.Settings.Crowdsize7)
                Case 8 : list4.Add(My.Settings.Crowdsize8)
            End Select
        Next
    End Sub


    ''' <summary>
    ''' Blanks all eight crowd-size slots, zeroes G4Count, empties list4 and saves, so the next add
    ''' writes Crowdsize1 again.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As RoutedEventArgs)
        My.Settings.Crowdsize1 = ""
        My.Settings.Crowdsize2 = ""
        My.Settings.Crowdsize3 = ""
        My.Settings.Crowdsize4 = ""
        My.Settings.Crowdsize5 = ""
        My.Settings.Crowdsize6 = ""
        My.Settings.Crowdsize7 = ""
        My.Settings.Crowdsize8 = ""
        My.Settings.G4Count = 0
        list4.Clear()
        My.Settings.Save()
    End Sub

    Private Sub ButAddWeather_Click(sender As Object, e As RoutedEventArgs)
        ' Same add pattern for weather with eight slots; empty text is skipped and the count is
        ' raised before it picks the slot.
        If TBoxAddWeather.Text = "" Then Exit Sub
        My.Settings.G5Count = My.Settings.G5Count + 1
        Select Case My.Settings.G5Count
            Case 1 : My.Settings.Weather1 = TBoxAddWeather.Text
            Case 2 : My.Settings.Weather2 = TBoxAddWeather.Text
            Case 3 : My.Settings.Weather3 = TBoxAddWeather.Text
            Case 4 : My.Settings.Weather4 = TBoxAddWeather.Text
            Case 5 : My.Settings.Weather5 = TBoxAddWeather.Text
            Case 6 : My.Settings.Weather6 = TBoxAddWeather.Text
            Case 7 : My.Settings.Weather7 = TBoxAddWeather.Text
            Case 8 : My.Settings.Weather8 = TBoxAddWeather.Text
            Case Is >= 9 : MsgBox("Maximum number of Weather Inputs (8) has been reached")
        End Select
        ' The redraw blanks TBoxAddWeather after the text has been copied into its slot; the save
        ' then persists slot and count.
        redrawlist5()
        My.Settings.Save()
        TBoxAddWeather.Focus()
    End Sub
    ''' <summary>
    ''' Rebuilds list5 from Weather1 up to the slot numbered G5Count; indices above 8 match no case,
    ''' so the list shows at most eight entries.
    ''' </summary>
    Private Sub redrawlist5()
        TBoxAddWeather.Text = ""
        list5.Clear()
        For index As Integer = 1 To My.Settings.G5Count
            Select Case index
                Case 1 : list5.Add(My.Settings.Weather1)
                Case 2 : list5.Add(My.Settings.Weather2)
                Case 3 : list5.Add(My.Settings.Weather3)
                Case 4 : list5.Add(My.Settings.Weather4)
                Case 5 : list5.Add(My.Settings.Weather5)
                Case 6 : list5.Add(My.Settings.Weather6)
                Case 7 : list5.Add(My.Settings.Weather7)
                Case 8 : list5.Add(My.Settings.Weather8)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Blanks all eight weather slots, zeroes G5Count, empties list5 and saves.
    ''' </summary>
    Private Sub ButWeatherClear_Click(sender As Object, e As RoutedEventArgs) Handles ButWeatherClear.Click
        My.Settings.Weather1 = ""
        My.Settings.Weather2 = ""
        My.Settings.Weather3 = ""
        My.Settings.Weather4 = ""
        My.Settings.Weather5 = ""
        My.Settings.Weather6 = ""
        My.Settings.Weather7 = ""
        My.Settings.Weather8 = ""
        My.Settings.G5Count = 0
        list5.Clear()
        My.Settings.Save()
    End Sub

    Private Sub ButAddCrowdAct_Click(sender As Object, e As RoutedEventArgs)
        ' Same add pattern for crowd activities: eight slots, empty text ignored, count raised
        ' before it picks the slot.
        If TBoxAddCrowdAct.Text = "" Then Exit Sub
        My.Settings.G6Count = My.Settings.G6Count + 1
        Select Case My.Settings.G6Count
            Case 1 : My.Settings.CrowdAct1 = TBoxAddCrowdAct.Text
            Case 2 : My.Settings.CrowdAct2 = TBoxAddCrowdAct.Text
            Case 3 : My.Settings.CrowdAct3 = TBoxAddCrowdAct.Text
            Case 4 : My.Settings.CrowdAct4 = TBoxAddCrowdAct.Text
            Case 5 : My.Settings.CrowdAct5 = TBoxAddCrowdAct.Text
            Case 6 : My.Settings.CrowdAct6 = TBoxAddCrowdAct.Text
            Case 7 : My.Settings.CrowdAct7 = TBoxAddCrowdAct.Text
            Case 8 : My.Settings.CrowdAct8 = TBoxAddCrowdAct.Text
            Case Is >= 9 : MsgBox("Maximum number of crowd activities (8) has been reached")
        End Select
        ' The redraw blanks TBoxAddCrowdAct, then slot and count are saved and focus returns to
        ' the textbox.
        redrawlist6()
        My.Settings.Save()
        TBoxAddCrowdAct.Focus()
    End Sub
    ''' <summary>
    ''' Rebuilds list6 from CrowdAct1 up to the slot numbered G6Count; indices above 8 add nothing,
    ''' and a count of 0 leaves it empty.
    ''' </summary>
    Private Sub redrawlist6()
        TBoxAddCrowdAct.Text = ""
        list6.Clear()
        For index As Integer = 1 To My.Settings.G6Count
            Select Case index
                Case 1 : list6.Add(My.Settings.CrowdAct1)
                Case 2 : list6.Add(My.Settings.CrowdAct2)
                Case 3 : list6.Add(My.Settings.CrowdAct3)
                Case 4 : list6.Add(My.Settings.CrowdAct4)
                Case 5 : list6.Add(My.Settings.CrowdAct5)
                Case 6 : list6.Add(My.Settings.CrowdAct6)
                Case 7 : list6.Add(My.Settings.CrowdAct7)
                Case 8 : list6.Add(My.Settings.CrowdAct8)
            End Select
        Next
    End Sub


    ''' <summary>
    ''' Blanks all eight crowd-activity slots, zeroes G6Count, empties list6 and saves.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As RoutedEventArgs)
        My.Settings.CrowdAct1 = ""
        My.Settings.CrowdAct2 = ""
        My.Settings.CrowdAct3 = ""
        My.Settings.CrowdAct4 = ""
        My.Settings.CrowdAct5 = ""
        My.Settings.CrowdAct6 = ""
        My.Settings.CrowdAct7 = ""
        My.Settings.CrowdAct8 = ""
        My.Settings.G6Count = 0
        list6.Clear()
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Each check is independent, so if more than one item reports IsSelected, every matching page
    ''' is requested in turn and the last match in this order makes the final Navigate call. Pages
    ''' are loaded into settingsframe by relative URI.
    ''' </summary>
    Private Sub TreeItemSelected(sender As Object, e As RoutedEventArgs)
        If DT1.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("Dotx1.xaml", UriKind.Relative))
        If DT2.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("Dotx2.xaml", UriKind.Relative))
        If DT3.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("Dotx3.xaml", UriKind.Relative))
        If DT4.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("Dotx4.xaml", UriKind.Relative))
        If DT5.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("Dotx5.xaml", UriKind.Relative))
        If DT6.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("Dotx6.xaml", UriKind.Relative))
        If DT7.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("Dotx7.xaml", UriKind.Relative))

        If PT1.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("set1test.xaml", UriKind.Relative))
        If PT2.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("set2PFOrder.xaml", UriKind.Relative))
        If PT3.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("set2PrefProsocial.xaml", UriKind.Relative))
        If PT4.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("PrefTestx4.xaml", UriKind.Relative))
        If PT5.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("PrefTestx5.xaml", UriKind.Relative))

        ' M1 opens MTSx2.xaml and M2 opens MTSx1.xaml, the reverse of their digits.
        If M1.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("MTSx2.xaml", UriKind.Relative))
        If M2.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("MTSx1.xaml", UriKind.Relative))

        If T1.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("TTTx1.xaml", UriKind.Relative))
        If T2.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("TTTx2.xaml", UriKind.Relative))
        If T3.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("TTTx3.xaml", UriKind.Relative))

        If MEM1.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("Memx1.xaml", UriKind.Relative))

        If DP1.IsSelected = True Then settingsframe.NavigationService.Navigate(New Uri("DotProbex1.xaml", UriKind.Relative))

        ' A second pass records a label for the same item in selectedbutton; these pairs must stay
        ' in step with the navigation block above, and with several items selected the last match
        ' here is the value kept.
        If DT1.IsSelected = True Then selectedbutton = "One Dot"
        If DT2.IsSelected = True Then selectedbutton = "Two Dot"
        If DT3.IsSelected = True Then selectedbutton = "Two Num Dot"
        If DT4.IsSelected = True Then selectedbutton = "Two Col Dot"
        If DT5.IsSelected = True Then selectedbutton = "Three Col Dot"
        If DT6.IsSelected = True Then selectedbutton = "Three Num Dot"
        If DT7.IsSelected = True Then selectedbutton = "Four Col Dot"
        If PT1.IsSelected = True Then selectedbutton = "Pref First Choice"
        If PT2.IsSelected = True Then selectedbutton = "Pref Order"
        If PT3.IsSelected = True Then selectedbutton = "Pref Prosocial"
        If PT4.IsSelected = True Then selectedbutton = "Adv Pref FO"
        If PT5.IsSelected = True Then selectedbutton = "Adv Pref Ord"
        If M1.IsSelected = True Then selectedbutton = "Two Choice SMTS"
        If M2.IsSelected = True Then selectedbutton = "Two Choice DMTS"
        If T1.IsSelected = True Then selectedbutton = "TicTacToe 1"
        If T2.IsSelected = True Then selectedbutton = "TicTacToe 2"
        If T3.IsSelected = True Then selectedbutton = "TicTacToe 3"
        If MEM1.IsSelected = True Then selectedbutton = "Classic Mem"
        If DP1.IsSelected = True Then selectedbutton = "Dot Probe"

    End Sub

    ''' <summary>
    ''' Resets only when none of the nineteen items is selected; And evaluates every IsSelected, and
    ''' if any one is still true nothing changes.
    ''' </summary>
    Private Sub TreeItemUnselected(sender As Object, e As RoutedEventArgs)
        If DT1.IsSelected = False And DT2.IsSelected = False And DT3.IsSelected = False And DT4.IsSelected = False And
            DT5.IsSelected = False And DT6.IsSelected = False And DT7.IsSelected = False And PT1.IsSelected = False And
            PT2.IsSelected = False And PT3.IsSelected = False And PT4.IsSelected = False And PT5.IsSelected = False And
            M1.IsSelected = False And M2.IsSelected = False And T1.IsSelected = False And T2.IsSelected = False And
            T3.IsSelected = False And MEM1.IsSelected = False And DP1.IsSelected = False Then

            ' Clears the recorded label and the current task and trial number strings, and shows
            ' set0empty.xaml in the frame.
            selectedbutton = ""
            currentlyselectedtask = ""
            currentlyselectedtrialnum = ""
            settingsframe.NavigationService.Navigate(New Uri("set0empty.xaml", UriKind.Relative))
        End If
    End Sub

    ''' <summary>
    ''' Forces all six header items back to unselected whenever the handler runs, so a header does
    ''' not stay selected.
    ''' </summary>
    Private Sub TVHeaderSelected(sender As Object, e As RoutedEventArgs)
        DTHEADER.IsSelected = False
        MTSHEADER.IsSelected = False
        PTHEADER.IsSelected = False
        TTTHEADER.IsSelected = False
        MEMHEADER.IsSelected = False
        DPHEADER.IsSelected = False
    End Sub

    ''' <summary>
    ''' Only raises ClearBB; the queue-clear handler sets the same flag along with its other resets.
    ''' </summary>
    Private Sub ClearPriors()
        ClearBB = True
    End Sub

    ''' <summary>
    ''' Resets the queue in two places: the six name and six trial-number fields held in memory, and
    ''' the matching saved settings below.
    ''' </summary>
    Private Sub But_ClearQueue_Click(sender As Object, e As RoutedEventArgs) Handles But_ClearQueue.Click
        ClearBB = True
        Que1Name = ""
        Que2Name = ""
        Que3Name = ""
        Que4Name = ""
        Que5Name = ""
        Que6Name = ""
        Que1TrialNum = ""
        Que2TrialNum = ""
        Que3TrialNum = ""
        Que4TrialNum = ""
        Que5TrialNum = ""
        Que6TrialNum = ""
        ' The saved queue names and trial numbers are blanked too.
        My.Settings.QueName1 = ""
        My.Settings.QueName2 = ""
        My.Settings.QueName3 = ""
        My.Settings.QueName4 = ""
        My.Settings.QueName5 = ""
        My.Settings.QueName6 = ""
        My.Settings.QueTrialNum1 = ""
        My.Settings.QueTrialNum2 = ""
        My.Settings.QueTrialNum3 = ""
        My.Settings.QueTrialNum4 = ""
        My.Settings.QueTrialNum5 = ""
        My.Settings.QueTrialNum6 = ""
        ' GQueCount goes to 0 and list7 and list8 are emptied so the display matches; Save makes
        ' the empty queue persist across restarts.
        My.Settings.GQueCount = 0
        list7.Clear()
        list8.Clear()
        My.Settings.Save()
    End Sub
End Class

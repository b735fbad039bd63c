' When loaded, this page moves a shared queue position forward by one and navigates to the test
' page for the task in that queue slot, or back to the menu once the position has reached the
' configured queue length. CurrentQuePosition, CurrentQueTask, CurrentQueTrialNum and JustFinished
' are module-level values that this page both reads and writes, so each visit to it consumes
' exactly one queue slot. The slot number is mapped to a task name, and that name is then mapped
' to a page.
Imports System.Windows.Threading

Public Class TransitionPage
    '****************************************************************************************
    '****** This page handles transitions between Tests and sends data to the Database ******
    '****************************************************************************************
    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        '*** Check to see if we came here when done with the Ordered Que ***
        If CurrentQuePosition >= My.Settings.GQueCount Then 'goto the menuscreen as we must be done here
            ' Only this branch sets JustFinished, and it leaves CurrentQuePosition unchanged, so
            ' the next If cannot also run on the same load.
            JustFinished = True
            ' Background mode returns at once, so the chime plays while the navigation goes ahead.
            My.Computer.Audio.Play("Stimuli/EndChime.Wav", AudioPlayMode.Background)
            NavigationService.Navigate(New Uri("MenuScreen.xaml", UriKind.Relative))
        End If
        '*** If the current Que Position is not as high (or higher) than specified end que count... Move to the NEXT Task ***
        If CurrentQuePosition < My.Settings.GQueCount Then
            ' The position is raised before the slot lookup, so a position of 0 selects slot 1.
            ' For example, with GQueCount 3 and position 2, this makes 3 and loads QueName3; on
            ' the next visit 3 >= 3 sends the user to the menu.
            CurrentQuePosition = CurrentQuePosition + 1
            My.Computer.Audio.Play("Stimuli/TransitionBeep.Wav", AudioPlayMode.Background)
            ' Only slots 1 to 6 exist here; any other position matches no case and keeps the
            ' previous task name and trial count.
            Select Case CurrentQuePosition
                Case 1
                    CurrentQueTask = My.Settings.QueName1
                    ' CInt throws if the stored trial number is not numeric, and the page then
                    ' does not navigate.
                    CurrentQueTrialNum = CInt(My.Settings.QueTrialNum1)
                Case 2
                    CurrentQueTask = My.Settings.QueName2
                    CurrentQueTrialNum = CInt(My.Settings.QueTrialNum2)
                Case 3
                    CurrentQueTask = My.Settings.QueName3
                    CurrentQueTrialNum = CInt(My.Settings.QueTrialNum3)
                Case 4
                    CurrentQueTask = My.Settings.QueName4
                    CurrentQueTrialNum = CInt(My.Settings.QueTrialNum4)
                Case 5
                    CurrentQueTask = My.Settings.QueName5
                    CurrentQueTrialNum = CInt(My.Settings.QueTrialNum5)
                Case 6
                    CurrentQueTask = My.Settings.QueName6
                    CurrentQueTrialNum = CInt(My.Settings.QueTrialNum6)
            End Select
            '*** In one place we can move to the tests in the order of the Que ***
        Select Case CurrentQueTask
            ' The text must match a queue name exactly; a name that matches no case causes no
            ' navigation, so this page stays shown. The page file numbers do not follow the
            ' labels, for example "Four Color Dot" opens Dot7 while "Three Number Dot" opens Dot6.
            Case "One Dot"
                NavigationService.Navigate(New Uri("Dot1.xaml", UriKind.Relative))
            Case "Two Dot"
                NavigationService.Navigate(New Uri("Dot2.xaml", UriKind.Relative))
            Case "Two Number Dot"
                NavigationService.Navigate(New Uri("Dot3.xaml", UriKind.Relative))
            Case "Two Color Dot"
                NavigationService.Navigate(New Uri("Dot4.xaml", UriKind.Relative))
            Case "Three Color Dot"
                NavigationService.Navigate(New Uri("Dot5.xaml", UriKind.Relative))
            Case "Four Color Dot"
                NavigationService.Navigate(New Uri("Dot7.xaml", UriKind.Relative))
            Case "Three Number Dot"
                NavigationService.Navigate(New Uri("Dot6.xaml", UriKind.Relative))
            Case "Pref First Choice"
                NavigationService.Navigate(New Uri("PrefTest1.xaml", UriKind.Relative))
            Case "Pref Order"
                NavigationService.Navigate(New Uri("PrefTest2.xaml", UriKind.Relative))
            Case "Pref Prosocial"
                NavigationService.Navigate(New Uri("PrefTest3.xaml", UriKind.Relative))
            Case "Adv Pref FC"
                NavigationService.Navigate(New Uri("PrefTest4.xaml", UriKind.Relative))
            Case "Adv Pref Ord"
                NavigationService.Navigate(New Uri("PrefTest5.xaml", UriKind.Relative))
            Case "Two Choice DMTS"
                NavigationService.Navigate(New Uri("MTS1.xaml", UriKind.Relative))
            Case "Two Choice SMTS"
                NavigationService.Navigate(New Uri("MTS2.xaml", UriKind.Relative))
            Case "TicTacToe 1"
                NavigationService.Navigate(New Uri("TTT1.xaml", UriKind.Relative))
            Case "TicTacToe 2"
                NavigationService.Navigate(New Uri("TTT2.xaml", UriKind.Relative))
            Case "TicTacToe 3"
                NavigationService.Navigate(New Uri("TTT3.xaml", UriKind.Relative))
            Case "Classic Mem"
                NavigationService.Navigate(New Uri("Mem1.xaml", UriKind.Relative))
            Case "Dot Probe"
                NavigationService.Navigate(New Uri("DotProbe.xaml", UriKind.Relative))
        End Select
        End If
    End Sub
End Class

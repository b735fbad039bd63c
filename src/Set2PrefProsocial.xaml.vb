Imports System
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.IO
Imports System.Windows.Input.Keyboard
Imports System.Drawing.Printing
Imports System.Math
Imports System.Threading.Thread
Imports System.Media
Imports System.Timers
Imports System.Threading

Imports ApeTouch.ModulePublics

''' <summary>
''' Settings page for the A/B preference task. Operator choices go straight into My.Settings, and a
''' 10 ms timer keeps the diagram, the pairing count and the trial count in step with the controls.
''' </summary>
Public Class Set2PrefProsocial
    Inherits Page


    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread, not the UI thread, so every
    ''' control access is marshalled through the Dispatcher in timer1_tick.
    ''' </summary>
    Friend WithEvents timer1 As New System.Timers.Timer
    ''' <summary>
    ''' Counts timer passes since the last Loaded. It is used only to reveal the grid on the second
    ''' pass.
    ''' </summary>
    Dim tick As Integer

    ''' <summary>
    ''' Stops polling while the page is off screen. Hiding the grid here means the next Loaded shows
    ''' nothing until the timer has refreshed every control at least once.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        ' Stopping here means no new pass is queued while the page is away. A pass handed to the
        ' Dispatcher just before Stop can still run once afterwards, because System.Timers.Timer
        ' may raise Elapsed after Stop has been called.
        timer1.Stop()
        ' Nothing in window_loading shows SG_PrefFC again. Only maintimer's second pass after the
        ' next Loaded makes it visible.
        SG_PrefFC.Visibility = Visibility.Hidden
    End Sub

    ''' <summary>
    ''' Fills the image lists, restores every saved choice, then rebuilds the panel, divider and
    ''' pairing display from the restored state letter.
    ''' </summary>
    Private Sub window_loading() Handles Me.Loaded

        ' Resetting tick keeps the grid hidden until the second pass of this load, not of an
        ' earlier one.
        tick = 0
        ' Polling every 10 ms replaces change handlers for the radio buttons and divider
        ' checkboxes, which have none on this page.
        timer1.Interval = 10
        ' The timer starts before the lists and controls are restored. Each pass is queued on the
        ' UI thread, though, and that thread is busy running this handler, so the first maintimer
        ' pass runs only after window_loading returns and sees the fully restored state.
        timer1.Start()


        ' The recipient list comes from participantlist in ModulePublics.
        cb_pt3_RecID.DataContext = participantlist
        ' When this assignment changes the selection, it raises cb_pt3_RecID_SelectionChanged,
        ' which writes the same index back to pt3_recipient. Restoring the recipient therefore
        ' leaves the setting as it was.
        cb_pt3_RecID.SelectedIndex = My.Settings.pt3_recipient
        ' The label is also where the folder path for GetFiles comes from below, so the restore
        ' reads the folder from the label's Content rather than from the setting directly.
        lblpt3folderpath.Content = My.Settings.pt3_foldername

        ' files is only assigned inside the Try and is not read after it.
        Dim files() As String

        ' An empty or missing saved folder makes GetFiles throw. The empty Catch then leaves all
        ' eight image lists empty, and the page still loads.
        If cb_pt3_A1.Items.Count = 0 Then
            Try
                ' Directory.GetFiles returns full paths of the files directly inside the folder,
                ' not of subfolders, and does not sort them. The lists show names in whatever
                ' order it returns. Content is an Object and is converted to String for the call.
                files = IO.Directory.GetFiles(lblpt3folderpath.Content)
                ' Each matching file adds one entry to every slot list, so the eight lists end up
                ' with the same names in the same order.
                For Each sFile As String In files
                    ' The test ignores case and looks only at the file's extension.
                    If IsPictureFile(sFile) Then

                        ' Keeps only the part after the last backslash. For "C:\img\cat.png"
                        ' LastIndexOf gives 6 and the length is 14, so Substring(7, 7) yields
                        ' "cat.png". The same name is added to all eight slots.
                        cb_pt3_A1.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                        ' If a path had no backslash, LastIndexOf would return -1. The expression
                        ' would then become Substring(0, Length) and keep the whole string.
                        cb_pt3_A2.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                        cb_pt3_A3.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                        cb_pt3_A4.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))

                        ' The B lists get the same names as the A lists, so any image can be put
                        ' in any A or B slot, and the same image can sit in both an A and a B
                        ' slot.
                        cb_pt3_B1.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                        cb_pt3_B2.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                        cb_pt3_B3.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                        cb_pt3_B4.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                    End If
                Next
            Catch ex As Exception
            End Try
        End If

        ' This must follow the list fill, because SelectedItem only takes a value that is already
        ' in Items. A saved name not found in the folder leaves the slot unselected.
        cb_pt3_A1.SelectedItem = My.Settings.pt3_A1
        ' Each assignment that changes a selection raises that slot's SelectionChanged handler.
        ' The handler loads the preview image and writes the same name back to its setting, so
        ' restoring the names also restores the previews.
        cb_pt3_A2.SelectedItem = My.Settings.pt3_A2
        cb_pt3_A3.SelectedItem = My.Settings.pt3_A3
        cb_pt3_A4.SelectedItem = My.Settings.pt3_A4

        ' The B slots are restored the same way as the A slots. A slot whose saved name is not
        ' among the listed files gets no preview from this step.
        cb_pt3_B1.SelectedItem = My.Settings.pt3_B1
        cb_pt3_B2.SelectedItem = My.Settings.pt3_B2
        cb_pt3_B3.SelectedItem = My.Settings.pt3_B3
        cb_pt3_B4.SelectedItem = My.Settings.pt3_B4

        ' The ITI and repetition settings hold list indices, not the displayed values.
        cb_pt3_ITI.SelectedIndex = My.Settings.pt3_ITI
        ' This page has no SelectionChanged handler for cb_pt3_ITI or cb_pt3_loop. maintimer
        ' copies their indices into the settings on each pass instead.
        cb_pt3_loop.SelectedIndex = My.Settings.pt3_loopcount


        ' The repetition index is zero-based, so the trials are ABProduct × (loopcount + 1), as
        ' the timer pass computes them too.
        My.Settings.pt3_trialnum = (My.Settings.pt3_ABProduct * (My.Settings.pt3_loopcount + 1))
        ' ABProduct at this point is still the value saved with the previous state, so the label
        ' and trial count shown here can differ from the layout derived below. The first maintimer
        ' pass recomputes both.
        lblpt3ABProduct.Content = My.Settings.pt3_ABProduct
        ' Example: a saved ABProduct of 9 with repetition index 0 gives 9 × 1 = 9 trials on this
        ' label until the first timer pass.
        lbltrialnumber.Content = My.Settings.pt3_trialnum

        ' Turns the saved state letter back into controls. A = 1 panel. B and C = 2 panels. D to G
        ' = 3 panels. H to O = 4 panels. Each letter past the first in its group adds a different
        ' set of dividers: 12, 23 or 34.
        Select Case My.Settings.pt3_stateindex
            ' This block only ever assigns IsChecked = True. A divider box already checked on this
            ' page instance is not cleared, and the derivation below reads it together with the
            ' restored ones. A letter outside A to O matches no case and leaves every control as
            ' it was.
            Case "A"
                ' The four radio buttons are read by separate If blocks below. If more than one
                ' were checked, the last block to match would decide the letter.
                RB_PT3_1.IsChecked = True
            Case "B"
                RB_PT3_2.IsChecked = True
            Case "C"
                RB_PT3_2.IsChecked = True
                CB12_Divider.IsChecked = True
            Case "D"
                RB_PT3_3.IsChecked = True
            Case "E"
                RB_PT3_3.IsChecked = True
                CB12_Divider.IsChecked = True
            Case "F"
                RB_PT3_3.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "G"
                RB_PT3_3.IsChecked = True
                CB12_Divider.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "H"
                RB_PT3_4.IsChecked = True
            Case "I"
                RB_PT3_4.IsChecked = True
                CB12_Divider.IsChecked = True
            Case "J"
                RB_PT3_4.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "K"
                RB_PT3_4.IsChecked = True
                CB34_Divider.IsChecked = True
            Case "L"
                RB_PT3_4.IsChecked = True
                CB12_Divider.IsChecked = True
                CB23_Divider.IsChecked = True
            Case "M"
                RB_PT3_4.IsChecked = True
                CB12_Divider.IsChecked = True
                CB34_Divider.IsChecked = True
            Case "N"
                RB_PT3_4.IsChecked = True
                CB23_Divider.IsChecked = True
                CB34_Divider.IsChecked = True
            Case "O"
                RB_PT3_4.IsChecked = True
                CB12_Divider.IsChecked = True
                CB23_Divider.IsChecked = True
                CB34_Divider.IsChecked = True
        End Select

        ' From here the letter is derived again from the controls. Each panel count disables and
        ' unchecks the dividers it cannot have, so a stored letter never claims a divider beyond
        ' the last panel.
        If RB_PT3_1.IsChecked = True Then
            ' The letter depends only on the panel count here, so it is written before the
            ' dividers are touched.
            My.Settings.pt3_stateindex = "A"
            Line12.Visibility = Visibility.Hidden
            Line23.Visibility = Visibility.Hidden
            Line34.Visibility = Visibility.Hidden

            ' Disabling stops the operator from ticking a divider that a single panel cannot have.
            CB12_Divider.IsEnabled = False
            CB23_Divider.IsEnabled = False
            CB34_Divider.IsEnabled = False

            ' Unchecking also removes any tick left from a wider layout. If the operator later
            ' returns to two, three or four panels, the layout starts with no dividers.
            CB12_Divider.IsChecked = False
            CB23_Divider.IsChecked = False
            CB34_Divider.IsChecked = False


            ' Case A of the Select Case below sets the same value of 1.
            My.Settings.pt3_ABProduct = 1
            ' Exactly one of the four PT3_Border elements is made visible in each panel block, and
            ' which one matches the number of panels chosen.
            PT3_Border1.Visibility = Visibility.Visible
            PT3_Border2.Visibility = Visibility.Hidden
            PT3_Border3.Visibility = Visibility.Hidden
            PT3_Border4.Visibility = Visibility.Hidden
        End If

        ' With two panels only divider 12 lies between them. Dividers 23 and 34 are disabled and
        ' cleared, while 12 keeps whatever state it has.
        If RB_PT3_2.IsChecked = True Then
            Line23.Visibility = Visibility.Hidden
            Line34.Visibility = Visibility.Hidden
            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = False
            CB34_Divider.IsEnabled = False

            CB23_Divider.IsChecked = False
            CB34_Divider.IsChecked = False


            PT3_Border1.Visibility = Visibility.Hidden
            PT3_Border2.Visibility = Visibility.Visible
            PT3_Border3.Visibility = Visibility.Hidden
            PT3_Border4.Visibility = Visibility.Hidden

            ' IsChecked is compared with True, so a box in the third state counts as unchecked
            ' here and gives B.
            If CB12_Divider.IsChecked = True Then
                Line12.Visibility = Visibility.Visible
                My.Settings.pt3_stateindex = "C"

            Else
                Line12.Visibility = Visibility.Hidden
                My.Settings.pt3_stateindex = "B"
            End If
        End If


        ' With three panels, only dividers 12 and 23 exist. The four checkbox combinations map to
        ' D, E, F and G.
        If RB_PT3_3.IsChecked = True Then
            ' Line34 is hidden without checking its box, because panel 4 is not shown when three
            ' panels are chosen.
            Line34.Visibility = Visibility.Hidden
            PT3_Border1.Visibility = Visibility.Hidden
            PT3_Border2.Visibility = Visibility.Hidden
            PT3_Border3.Visibility = Visibility.Visible
            PT3_Border4.Visibility = Visibility.Hidden

            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = True
            CB34_Divider.IsEnabled = False

            CB34_Divider.IsChecked = False

            ' Each divider line follows its own checkbox directly. The letter is then chosen from
            ' the pair of box states.
            If CB12_Divider.IsChecked = True Then
                Line12.Visibility = Visibility.Visible

            Else
                Line12.Visibility = Visibility.Hidden
            End If

            If CB23_Divider.IsChecked = True Then
                Line23.Visibility = Visibility.Visible

            Else
                Line23.Visibility = Visibility.Hidden
            End If


            ' The four tests cover every True/False pair exactly once, so at most one of them
            ' writes a letter and their order does not matter.
            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "D"
            End If


            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "E"
            End If


            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "F"
            End If


            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "G"
            End If

        End If


        ' With four panels, the three dividers give eight combinations, mapped to H through O.
        If RB_PT3_4.IsChecked = True Then
            ' With four panels no divider is forced off. All three boxes are enabled and none is
            ' cleared, so ticks carried over from a three-panel layout are kept.
            PT3_Border1.Visibility = Visibility.Hidden
            PT3_Border2.Visibility = Visibility.Hidden
            PT3_Border3.Visibility = Visibility.Hidden
            PT3_Border4.Visibility = Visibility.Visible

            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = True
            CB34_Divider.IsEnabled = True

            If CB12_Divider.IsChecked = True Then
                Line12.Visibility = Visibility.Visible

            Else
                Line12.Visibility = Visibility.Hidden
            End If

            If CB23_Divider.IsChecked = True Then
                Line23.Visibility = Visibility.Visible

            Else
                Line23.Visibility = Visibility.Hidden
            End If


            If CB34_Divider.IsChecked = True Then
                Line34.Visibility = Visibility.Visible

            Else
                Line34.Visibility = Visibility.Hidden
            End If

            ' IsChecked is Nullable(Of Boolean). A third-state (Nothing) checkbox matches none of
            ' these tests, and the previous letter stays.
            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "H"
            End If


            ' Reading the boxes as 12, 23, 34, the letters H to O stand for 000, 100, 010, 001,
            ' 110, 101, 011 and 111. Example: 12 off, 23 on, 34 off passes only the J test.
            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "I"
            End If


            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "J"
            End If

            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "K"
            End If


            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "L"
            End If


            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "M"
            End If

            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "N"
            End If

            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "O"
            End If

        End If

        ' The letter chosen above fixes the pairing count and which of the sixteen LineAxBy
        ' elements are shown. Every case writes all sixteen, so no line keeps its visibility from
        ' an earlier state.
        Select Case My.Settings.pt3_stateindex
            Case "A"
                ' One panel forms one group of one, so the count is 1² = 1, shown by the single
                ' line A1B1.
                My.Settings.pt3_ABProduct = 1
                ' LineAxBy is visible exactly when panels x and y are in the same group, so the
                ' visible lines always number ABProduct.
                LineA1B1.Visibility = Visibility.Visible

                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Hidden
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Hidden
                LineA3B4.Visibility = Visibility.Hidden

                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden


            ' Two panels, no divider: one group of two gives 2² = 4 pairings.
            Case "B"
                My.Settings.pt3_ABProduct = 4
                LineA1B1.Visibility = Visibility.Visible

                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Hidden
                LineA3B4.Visibility = Visibility.Hidden

                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            ' Divider 12 leaves {1}|{2}, giving 1 + 1 = 2 pairings, only A1B1 and A2B2.
            Case "C"
                My.Settings.pt3_ABProduct = 2
                LineA1B1.Visibility = Visibility.Visible

                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Hidden
                LineA3B4.Visibility = Visibility.Hidden

                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            ' Three panels, no divider: 3² = 9.
            Case "D"
                My.Settings.pt3_ABProduct = 9
                LineA1B1.Visibility = Visibility.Visible

                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Visible
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Visible
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden

                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            ' Divider 12 gives {1}|{2,3}, so 1 + 4 = 5.
            Case "E"
                My.Settings.pt3_ABProduct = 5
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden

                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            ' Divider 23 gives {1,2}|{3}, so 4 + 1 = 5.
            Case "F"
                My.Settings.pt3_ABProduct = 5
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden

                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            ' Both dividers give three single groups, so 3.
            Case "G"
                My.Settings.pt3_ABProduct = 3
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden

                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            ' Four panels, no divider: 4² = 16, every line shown.
            Case "H"
                My.Settings.pt3_ABProduct = 16
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Visible
                LineA1B4.Visibility = Visibility.Visible

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Visible

                LineA3B1.Visibility = Visibility.Visible
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible

                LineA4B1.Visibility = Visibility.Visible
                LineA4B2.Visibility = Visibility.Visible
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible

            ' Divider 12 gives {1}|{2,3,4}, so 1 + 9 = 10. This is the same count as K, with the
            ' single panel at the other end.
            Case "I"
                My.Settings.pt3_ABProduct = 10
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Visible

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible

                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Visible
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible

            ' Divider 23 gives {1,2}|{3,4}, so 4 + 4 = 8.
            Case "J"
                My.Settings.pt3_ABProduct = 8
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible

                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible

            ' Divider 34 gives {1,2,3}|{4}, so 9 + 1 = 10.
            Case "K"
                My.Settings.pt3_ABProduct = 10
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Visible
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Visible
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden

                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible

            ' Dividers 12 and 23 give {1}|{2}|{3,4}, so 1 + 1 + 4 = 6. M and N follow the same
            ' rule with a different pair.
            Case "L"
                ' A3B4 and A4B3 are shown because panels 3 and 4 share a group. A2B3 is hidden
                ' because divider 23 separates panels 2 and 3.
                My.Settings.pt3_ABProduct = 6
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible

            ' Dividers 12 and 34 give {1}|{2,3}|{4}, so 1 + 4 + 1 = 6.
            Case "M"
                My.Settings.pt3_ABProduct = 6
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible

            ' Dividers 23 and 34 give {1,2}|{3}|{4}, so 4 + 1 + 1 = 6.
            Case "N"
                My.Settings.pt3_ABProduct = 6
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible

            ' All three dividers give four single groups, so 4, one line per panel.
            Case "O"
                ' The four visible lines are the diagonal A1B1, A2B2, A3B3 and A4B4, one per
                ' single-panel group.
                My.Settings.pt3_ABProduct = 4
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible

        End Select

    End Sub
    ''' <summary>
    ''' Queues maintimer on the UI thread without waiting. If the UI thread falls behind, passes
    ''' pile up in the Dispatcher queue.
    ''' </summary>
    Private Sub timer1_tick(sender As Object, e As System.EventArgs) Handles timer1.Elapsed
        ' New Object() {} passes no arguments, which matches maintimer's empty parameter list. The
        ' page's Dispatcher property may be read from the timer thread, and BeginInvoke returns at
        ' once, so this handler never waits for the UI.
        Dispatcher.BeginInvoke(New Action(AddressOf maintimer), New Object() {})
    End Sub


    ''' <summary>
    ''' One polling pass. It copies the list choices into settings, recomputes the trial count and
    ''' redraws dividers, borders and pairing lines from the radio buttons and checkboxes.
    ''' </summary>
    Private Sub maintimer()

        ' tick counts passes since the last Loaded reset it. Values past 2 have no further effect.
        tick += 1

        ' The grid is shown on the second pass, so it appears only after at least one full refresh
        ' has run.
        If tick = 2 Then
            ' Once shown, the grid stays visible. Nothing in maintimer hides it again; only the
            ' Unloaded handler does.
            SG_PrefFC.Visibility = Visibility.Visible
        End If

        ' Indices are read into settings first and then pushed back, so the lists and the settings
        ' agree after every pass.
        My.Settings.pt3_ITI = cb_pt3_ITI.SelectedIndex
        ' SelectedIndex is -1 when a list has no selection, and -1 is stored as it is.
        My.Settings.pt3_loopcount = cb_pt3_loop.SelectedIndex

        ' The repetition index is zero-based, so index 0 means one run. Example: state J (8
        ' pairings) with repetition index 2 gives 8 × 3 = 24 trials. With no repetition selected
        ' the index is -1, which gives 0.
        My.Settings.pt3_trialnum = (My.Settings.pt3_ABProduct * (My.Settings.pt3_loopcount + 1))
        ' The label shows the count computed from ABProduct as it stood when this pass began.
        lbltrialnumber.Content = My.Settings.pt3_trialnum

        ' These two lists were read into the settings a moment ago, so each assignment gives its
        ' list the index it already has.
        cb_pt3_loop.SelectedIndex = My.Settings.pt3_loopcount
        cb_pt3_ITI.SelectedIndex = My.Settings.pt3_ITI

        ' Reapplies the saved image names each pass. The selection handlers write these same
        ' settings, so the two stay in step.
        cb_pt3_A1.SelectedItem = My.Settings.pt3_A1
        ' Assigning the item that is already selected raises no SelectionChanged, so the previews
        ' are not reloaded on every pass. Only a differing name reaches the slot handler.
        cb_pt3_A2.SelectedItem = My.Settings.pt3_A2
        cb_pt3_A3.SelectedItem = My.Settings.pt3_A3
        cb_pt3_A4.SelectedItem = My.Settings.pt3_A4
        ' After a browse, the lists hold the new folder's names but the settings still hold the
        ' old ones. On the next pass, a name that also exists in the new folder is selected again,
        ' and its handler loads the image from the new folder path.
        cb_pt3_B1.SelectedItem = My.Settings.pt3_B1
        cb_pt3_B2.SelectedItem = My.Settings.pt3_B2
        cb_pt3_B3.SelectedItem = My.Settings.pt3_B3
        cb_pt3_B4.SelectedItem = My.Settings.pt3_B4


        ' Trial count and the product label use ABProduct as it stood before the Select Case
        ' below. A change of panels or dividers therefore reaches both one pass later, about 10
        ' ms.
        My.Settings.pt3_ITI = cb_pt3_ITI.SelectedIndex
        My.Settings.pt3_loopcount = cb_pt3_loop.SelectedIndex
        ' The inputs have not changed since the start of this pass, so this gives the value
        ' already written to lbltrialnumber.
        My.Settings.pt3_trialnum = (My.Settings.pt3_ABProduct * (My.Settings.pt3_loopcount + 1))
        ' lblpt3ABProduct is written only here and in window_loading. During polling it therefore
        ' follows ABProduct one pass behind.
        lblpt3ABProduct.Content = My.Settings.pt3_ABProduct

        ' Same derivation as in window_loading. Any change to the state letters or divider rules
        ' has to be made in both places.
        If RB_PT3_1.IsChecked = True Then
            My.Settings.pt3_stateindex = "A"
            Line12.Visibility = Visibility.Hidden
            Line23.Visibility = Visibility.Hidden
            Line34.Visibility = Visibility.Hidden

            ' These boxes stay disabled on every pass while one panel is chosen, so the operator
            ' cannot tick them in this layout.
            CB12_Divider.IsEnabled = False
            CB23_Divider.IsEnabled = False
            CB34_Divider.IsEnabled = False

            ' Clearing runs on every pass with one panel, not just once. A box ticked by any other
            ' path is unticked within about 10 ms.
            CB12_Divider.IsChecked = False
            CB23_Divider.IsChecked = False
            CB34_Divider.IsChecked = False


            My.Settings.pt3_ABProduct = 1
            PT3_Border1.Visibility = Visibility.Visible
            PT3_Border2.Visibility = Visibility.Hidden
            PT3_Border3.Visibility = Visibility.Hidden
            PT3_Border4.Visibility = Visibility.Hidden
        End If

        ' Switching from three or four panels to two clears 23 and 34 on the first pass. A later
        ' switch back to four panels then shows those two dividers off.
        If RB_PT3_2.IsChecked = True Then
            Line23.Visibility = Visibility.Hidden
            Line34.Visibility = Visibility.Hidden
            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = False
            CB34_Divider.IsEnabled = False

            CB23_Divider.IsChecked = False
            CB34_Divider.IsChecked = False


            PT3_Border1.Visibility = Visibility.Hidden
            PT3_Border2.Visibility = Visibility.Visible
            PT3_Border3.Visibility = Visibility.Hidden
            PT3_Border4.Visibility = Visibility.Hidden

            ' B and C differ only in divider 12. The Select Case below gives them 4 and 2
            ' pairings.
            If CB12_Divider.IsChecked = True Then
                Line12.Visibility = Visibility.Visible
                My.Settings.pt3_stateindex = "C"

            Else
                Line12.Visibility = Visibility.Hidden
                My.Settings.pt3_stateindex = "B"
            End If
        End If


        ' Going from four panels to three clears 34 but keeps 12 and 23. State N therefore becomes
        ' F, and state M becomes E.
        If RB_PT3_3.IsChecked = True Then
            Line34.Visibility = Visibility.Hidden
            PT3_Border1.Visibility = Visibility.Hidden
            PT3_Border2.Visibility = Visibility.Hidden
            PT3_Border3.Visibility = Visibility.Visible
            PT3_Border4.Visibility = Visibility.Hidden

            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = True
            CB34_Divider.IsEnabled = False

            CB34_Divider.IsChecked = False

            If CB12_Divider.IsChecked = True Then
                Line12.Visibility = Visibility.Visible

            Else
                ' Line12 is hidden in the same pass the box is unticked, so the diagram never
                ' shows a divider whose box is clear.
                Line12.Visibility = Visibility.Hidden
            End If

            If CB23_Divider.IsChecked = True Then
                Line23.Visibility = Visibility.Visible

            Else
                Line23.Visibility = Visibility.Hidden
            End If


            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "D"
            End If


            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "E"
            End If


            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "F"
            End If


            ' Example: from state O, choosing three panels clears 34 and keeps 12 and 23 ticked,
            ' which matches this test and gives G.
            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "G"
            End If

        End If


        If RB_PT3_4.IsChecked = True Then
            PT3_Border1.Visibility = Visibility.Hidden
            PT3_Border2.Visibility = Visibility.Hidden
            PT3_Border3.Visibility = Visibility.Hidden
            PT3_Border4.Visibility = Visibility.Visible

            CB12_Divider.IsEnabled = True
            CB23_Divider.IsEnabled = True
            CB34_Divider.IsEnabled = True

            If CB12_Divider.IsChecked = True Then
                Line12.Visibility = Visibility.Visible

            Else
                Line12.Visibility = Visibility.Hidden
            End If

            If CB23_Divider.IsChecked = True Then
                Line23.Visibility = Visibility.Visible

            Else
                Line23.Visibility = Visibility.Hidden
            End If


            If CB34_Divider.IsChecked = True Then
                Line34.Visibility = Visibility.Visible

            Else
                ' Line34 can only be visible in the four-panel layout, since the one-, two- and
                ' three-panel blocks all hide it.
                Line34.Visibility = Visibility.Hidden
            End If

            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "H"
            End If


            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "I"
            End If


            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "J"
            End If

            ' K is the only four-panel letter whose single divider comes after panel 3.
            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "K"
            End If


            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = False Then
                My.Settings.pt3_stateindex = "L"
            End If


            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "M"
            End If

            If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "N"
            End If

            If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = True Then
                My.Settings.pt3_stateindex = "O"
            End If

        End If

        ' Same pairing table as in window_loading: sum of squared group sizes, with a line shown
        ' only within a group.
        Select Case My.Settings.pt3_stateindex
            Case "A"
                ' Pairings and trials follow from here. Example: with one panel and repetition
                ' index 4, the next pass shows 1 × 5 = 5 trials.
                My.Settings.pt3_ABProduct = 1
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Hidden
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Hidden
                LineA3B4.Visibility = Visibility.Hidden

                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden


            Case "B"
                ' Going from A to B raises the count to 4 here. lbltrialnumber picks it up at the
                ' start of the next pass.
                My.Settings.pt3_ABProduct = 4
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Hidden
                LineA3B4.Visibility = Visibility.Hidden


                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            Case "C"
                My.Settings.pt3_ABProduct = 2
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Hidden
                LineA3B4.Visibility = Visibility.Hidden


                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            Case "D"
                ' Example: three panels with no dividers and repetition index 1 give 9 × 2 = 18
                ' trials on the following pass.
                My.Settings.pt3_ABProduct = 9
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Visible
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Visible
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden


                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            Case "E"
                My.Settings.pt3_ABProduct = 5
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden


                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            Case "F"
                My.Settings.pt3_ABProduct = 5
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden


                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            Case "G"
                My.Settings.pt3_ABProduct = 3
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden


                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Hidden

            Case "H"
                ' Example: four undivided panels with repetition index 9 give 16 × 10 = 160
                ' trials.
                My.Settings.pt3_ABProduct = 16
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Visible
                LineA1B4.Visibility = Visibility.Visible

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Visible

                LineA3B1.Visibility = Visibility.Visible
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible


                LineA4B1.Visibility = Visibility.Visible
                LineA4B2.Visibility = Visibility.Visible
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible

            Case "I"
                My.Settings.pt3_ABProduct = 10
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Visible

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible


                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Visible
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible

            Case "J"
                ' J shows two 2 × 2 blocks, for panels 1 and 2 and for panels 3 and 4. That gives
                ' the 8 pairings.
                My.Settings.pt3_ABProduct = 8
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible


                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible

            Case "K"
                My.Settings.pt3_ABProduct = 10
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Visible
                LineA1B4.Visibility = Visibility.Hidden

                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden

                LineA3B1.Visibility = Visibility.Visible
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden


                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible

            Case "L"
                My.Settings.pt3_ABProduct = 6
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Visible
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Visible
                LineA4B4.Visibility = Visibility.Visible

            Case "M"
                My.Settings.pt3_ABProduct = 6
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Visible
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Visible
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible

            Case "N"
                My.Settings.pt3_ABProduct = 6
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Visible
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Visible
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible

            Case "O"
                ' O and B both give 4 pairings, but O shows four diagonal lines across four
                ' panels, while B shows a 2 × 2 block across two panels.
                My.Settings.pt3_ABProduct = 4
                LineA1B1.Visibility = Visibility.Visible
                LineA1B2.Visibility = Visibility.Hidden
                LineA1B3.Visibility = Visibility.Hidden
                LineA1B4.Visibility = Visibility.Hidden
                LineA2B1.Visibility = Visibility.Hidden
                LineA2B2.Visibility = Visibility.Visible
                LineA2B3.Visibility = Visibility.Hidden
                LineA2B4.Visibility = Visibility.Hidden
                LineA3B1.Visibility = Visibility.Hidden
                LineA3B2.Visibility = Visibility.Hidden
                LineA3B3.Visibility = Visibility.Visible
                LineA3B4.Visibility = Visibility.Hidden
                LineA4B1.Visibility = Visibility.Hidden
                LineA4B2.Visibility = Visibility.Hidden
                LineA4B3.Visibility = Visibility.Hidden
                LineA4B4.Visibility = Visibility.Visible

        End Select

        ' The arrangement and background lists are pushed from settings every pass. Their own
        ' handlers store the operator's pick, so a pick persists and is not overwritten.
        cb_PT3_Arr.SelectedIndex = My.Settings.pt3_arrangement
        ' These are the last writes of the pass. A change the operator makes between passes is
        ' stored by the lists' own handlers first, so this assignment gives back the same index.
        cb_PT3_Back.SelectedIndex = My.Settings.pt3_BackCOlor

    End Sub

    ''' <summary>
    ''' Lets the operator choose a new image folder, saves it and refills all eight image lists.
    ''' </summary>
    Private Sub but_PT3_browse_Click(sender As Object, e As RoutedEventArgs) Handles but_PT3_browse.Click
        ' foldername ends up as the chosen path, or the saved folder when the dialog is not
        ' confirmed.
        Dim foldername As String

        ' Clearing first prevents names from the old folder staying listed beside the new ones.
        cb_pt3_A1.Items.Clear()
        ' Each Clear that removes a selection raises that slot's SelectionChanged with no item.
        ' The handler returns at once, so the eight saved image names survive the clear.
        cb_pt3_A2.Items.Clear()
        cb_pt3_A3.Items.Clear()
        cb_pt3_A4.Items.Clear()
        cb_pt3_B1.Items.Clear()
        cb_pt3_B2.Items.Clear()
        cb_pt3_B3.Items.Clear()
        cb_pt3_B4.Items.Clear()


        ' Resets the previews to the PixelBrush resources. FindResource throws if a key is missing
        ' from the page or application resources.
        rect_pt3_A1.Fill = FindResource("PixelBrushA1")
        ' FindResource returns an Object, which is converted to a Brush on assignment. Each
        ' preview keeps this brush until its slot is selected again, by the operator or by
        ' maintimer's reapply.
        rect_pt3_A2.Fill = FindResource("PixelBrushA2")
        rect_pt3_A3.Fill = FindResource("PixelBrushA3")
        rect_pt3_A4.Fill = FindResource("PixelBrushA4")

        rect_pt3_B1.Fill = FindResource("PixelBrushB1")
        rect_pt3_B2.Fill = FindResource("PixelBrushB2")
        rect_pt3_B3.Fill = FindResource("PixelBrushB3")
        rect_pt3_B4.Fill = FindResource("PixelBrushB4")

        ' A Windows Forms dialog is used here. If it is cancelled, the saved folder is kept and
        ' listed again.
        Dim MainDir As New System.Windows.Forms.FolderBrowserDialog
        ' ShowDialog blocks this handler until the dialog closes. No owner window is passed to it.
        Dim result As System.Windows.Forms.DialogResult = MainDir.ShowDialog()
        ' SelectedPath is read whatever the result was, then replaced on anything but OK, so
        ' Cancel falls back to the saved folder.
        foldername = MainDir.SelectedPath
        If result <> System.Windows.Forms.DialogResult.OK Then foldername = My.Settings.pt3_foldername
        ' Exiting here leaves all eight lists empty and the previews reset, because both steps
        ' have already run.
        If String.IsNullOrEmpty(foldername) Then Exit Sub

        ' The folder is saved before the lists are filled. The selection handlers, which build
        ' paths from this setting, then point at the new folder when maintimer reselects names.
        My.Settings.pt3_foldername = foldername
        ' The Save call that follows writes every value held in My.Settings at that moment, so
        ' choices made on this page before the browse are stored along with the folder.
        lblpt3folderpath.Content = My.Settings.pt3_foldername

        ' Only this step writes the settings to disk on this page. Other changes stay in memory
        ' until something saves them.
        My.Settings.Save()

        Dim files() As String

        ' An unreadable folder ends the fill with a message, leaving the lists empty.
        Try
            ' An exception here or inside the loop leaves the lists holding whatever was added
            ' before it, then shows the message. window_loading's fill stays silent instead.
            files = IO.Directory.GetFiles(foldername)
            Dim sFile As String
            For Each sFile In files
                If IsPictureFile(sFile) Then

                    ' Example: "D:\stim\b.jpg" has length 13 and its last backslash at 7, so
                    ' Substring(8, 5) yields "b.jpg".
                    cb_pt3_A1.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                    cb_pt3_A2.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                    cb_pt3_A3.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                    cb_pt3_A4.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))

                    cb_pt3_B1.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                    cb_pt3_B2.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                    cb_pt3_B3.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))
                    cb_pt3_B4.Items.Add(sFile.Substring(sFile.LastIndexOf("\") + 1, sFile.Length - sFile.LastIndexOf("\") - 1))

                End If
            Next
        Catch ex As Exception
            ' With System.Windows imported and no Windows Forms import, this MessageBox is the WPF
            ' one, and it shows the exception's own text.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the chosen file into the A1 preview and stores its name. Storing the name rather than
    ''' the index lets the choice be found again by name after a reload.
    ''' </summary>
    Private Sub cb_pt3_A1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_pt3_A1.SelectionChanged
        ' Clearing the list leaves no item: the preview and the saved name then stay as they are.
        If cb_pt3_A1.SelectedItem Is Nothing Then Exit Sub
        Dim combine As String
        ' The path is rebuilt from the saved folder, so it assumes the list was filled from that
        ' same folder.
        combine = My.Settings.pt3_foldername & "\" & cb_pt3_A1.SelectedItem

        ' A new ImageBrush is made for each selection, so slots never share a preview brush.
        Dim pixelimage As New ImageBrush

        ' The BitmapImage reads from this path string, so the preview shows whatever file is at
        ' folder\name when the selection changes.
        pixelimage.ImageSource = New BitmapImage(New Uri(combine, UriKind.Absolute))
        ' Replacing Fill drops whatever brush was shown before, whether an earlier image or a
        ' PixelBrush resource.
        rect_pt3_A1.Fill = pixelimage
        ' This setting is what the timer reapplies to the list on every pass.
        My.Settings.pt3_A1 = cb_pt3_A1.SelectedItem

    End Sub

    ''' <summary>
    ''' Same as the A1 handler, for slot A2.
    ''' </summary>
    Private Sub cb_pt3_A2_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_pt3_A2.SelectionChanged
        ' Returning early when a clear leaves no item keeps the saved A2 name, which maintimer
        ' reapplies once the list is filled again.
        If cb_pt3_A2.SelectedItem Is Nothing Then Exit Sub
        Dim combine As String
        ' Concatenating with & turns SelectedItem into its string. Example: folder "C:\img" and
        ' item "cat.png" give "C:\img\cat.png".
        combine = My.Settings.pt3_foldername & "\" & cb_pt3_A2.SelectedItem

        Dim pixelimage As New ImageBrush

        ' UriKind.Absolute requires a rooted path. A relative saved folder would make the Uri
        ' constructor throw before any image is loaded.
        pixelimage.ImageSource = New BitmapImage(New Uri(combine, UriKind.Absolute))
        rect_pt3_A2.Fill = pixelimage
        ' Writing the name here is what makes an operator's choice stick, because maintimer
        ' assigns this setting back to the list on every pass.
        My.Settings.pt3_A2 = cb_pt3_A2.SelectedItem

    End Sub

    ''' <summary>
    ''' Same as the A1 handler, for slot A3.
    ''' </summary>
    Private Sub cb_pt3_A3_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_pt3_A3.SelectionChanged
        If cb_pt3_A3.SelectedItem Is Nothing Then Exit Sub
        Dim combine As String
        ' The folder is read at the moment of the change. After a browse, the file of the same
        ' name in the new folder is the one loaded.
        combine = My.Settings.pt3_foldername & "\" & cb_pt3_A3.SelectedItem

        Dim pixelimage As New ImageBrush

        pixelimage.ImageSource = New BitmapImage(New Uri(combine, UriKind.Absolute))
        rect_pt3_A3.Fill = pixelimage
        ' This setting is also what window_loading restores into cb_pt3_A3 on the next load.
        My.Settings.pt3_A3 = cb_pt3_A3.SelectedItem

    End Sub

    ''' <summary>
    ''' Same as the A1 handler, for slot A4.
    ''' </summary>
    Private Sub cb_pt3_A4_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_pt3_A4.SelectionChanged
        If cb_pt3_A4.SelectedItem Is Nothing Then Exit Sub
        Dim combine As String
        ' All eight slots build their paths from the single pt3_foldername setting. There is no
        ' per-slot folder.
        combine = My.Settings.pt3_foldername & "\" & cb_pt3_A4.SelectedItem

        Dim pixelimage As New ImageBrush

        pixelimage.ImageSource = New BitmapImage(New Uri(combine, UriKind.Absolute))
        rect_pt3_A4.Fill = pixelimage
        ' A4 is the last A slot. Its preview rect_pt3_A4 is the one reset to PixelBrushA4 by a
        ' browse.
        My.Settings.pt3_A4 = cb_pt3_A4.SelectedItem

    End Sub

    ''' <summary>
    ''' Same as the A1 handler, for slot B1.
    ''' </summary>
    Private Sub cb_pt3_B1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_pt3_B1.SelectionChanged
        If cb_pt3_B1.SelectedItem Is Nothing Then Exit Sub
        Dim combine As String
        ' The B slots read the same folder as the A slots, so an A and a B slot holding the same
        ' name show the same file.
        combine = My.Settings.pt3_foldername & "\" & cb_pt3_B1.SelectedItem

        Dim pixelimage As New ImageBrush

        pixelimage.ImageSource = New BitmapImage(New Uri(combine, UriKind.Absolute))
        rect_pt3_B1.Fill = pixelimage
        ' Storing the name, not the index, keeps the choice valid when the folder listing comes
        ' back in a different order.
        My.Settings.pt3_B1 = cb_pt3_B1.SelectedItem

    End Sub

    ''' <summary>
    ''' Same as the A1 handler, for slot B2.
    ''' </summary>
    Private Sub cb_pt3_B2_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_pt3_B2.SelectionChanged
        If cb_pt3_B2.SelectedItem Is Nothing Then Exit Sub
        Dim combine As String
        combine = My.Settings.pt3_foldername & "\" & cb_pt3_B2.SelectedItem

        Dim pixelimage As New ImageBrush

        pixelimage.ImageSource = New BitmapImage(New Uri(combine, UriKind.Absolute))
        rect_pt3_B2.Fill = pixelimage
        ' As with the other slots, the name is stored after the preview is set. If building the
        ' preview throws, the setting keeps the previous name.
        My.Settings.pt3_B2 = cb_pt3_B2.SelectedItem

    End Sub

    ''' <summary>
    ''' Same as the A1 handler, for slot B3.
    ''' </summary>
    Private Sub cb_pt3_B3_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_pt3_B3.SelectionChanged
        If cb_pt3_B3.SelectedItem Is Nothing Then Exit Sub
        Dim combine As String
        combine = My.Settings.pt3_foldername & "\" & cb_pt3_B3.SelectedItem

        Dim pixelimage As New ImageBrush

        pixelimage.ImageSource = New BitmapImage(New Uri(combine, UriKind.Absolute))
        rect_pt3_B3.Fill = pixelimage
        ' On the next pass maintimer assigns this same name to cb_pt3_B3, which matches the
        ' current selection and raises no further change.
        My.Settings.pt3_B3 = cb_pt3_B3.SelectedItem

    End Sub

    ''' <summary>
    ''' Same as the A1 handler, for slot B4.
    ''' </summary>
    Private Sub cb_pt3_B4_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_pt3_B4.SelectionChanged
        If cb_pt3_B4.SelectedItem Is Nothing Then Exit Sub
        Dim combine As String
        combine = My.Settings.pt3_foldername & "\" & cb_pt3_B4.SelectedItem

        Dim pixelimage As New ImageBrush

        pixelimage.ImageSource = New BitmapImage(New Uri(combine, UriKind.Absolute))
        rect_pt3_B4.Fill = pixelimage
        ' B4 is the last of the eight slot handlers. All eight follow the same early-exit, preview
        ' and save steps.
        My.Settings.pt3_B4 = cb_pt3_B4.SelectedItem

    End Sub

    ''' <summary>
    ''' Stores the arrangement as a list index, and the timer restores the list from it each pass.
    ''' </summary>
    Private Sub cb_PT3_Arr_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_PT3_Arr.SelectionChanged

        ' SelectedIndex is -1 when nothing is selected, and -1 is stored. maintimer then assigns
        ' -1 back, which keeps the list empty.
        My.Settings.pt3_arrangement = cb_PT3_Arr.SelectedIndex
    End Sub


    ''' <summary>
    ''' Stores the background as a list index, and the timer restores the list from it each pass.
    ''' </summary>
    Private Sub cb_PT3_Back_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cb_PT3_Back.SelectionChanged
        ' maintimer assigns this index back at the end of every pass, so whatever is stored here
        ' is what the list shows about 10 ms later.
        My.Settings.pt3_BackCOlor = cb_PT3_Back.SelectedIndex
    End Sub


    ''' <summary>
    ''' Stores the recipient's position in the participant list. On load the list is set by
    ''' SelectedIndex from this same setting.
    ''' </summary>
    Private Sub cb_pt3_RecID_SelectionChanged() Handles cb_pt3_RecID.SelectionChanged
        ' The handler declares no parameters. Visual Basic lets a Handles method omit the event's
        ' arguments when it does not use them.
        My.Settings.pt3_recipient = cb_pt3_RecID.SelectedIndex
    End Sub

End Class

' Builds a randomized trial sequence of A/B pairings from the page's controls. The redocombos
' handler runs whenever a radio button or a divider checkbox changes. It reduces the controls to a
' one-letter state, chooses the allowed pairings and a repeat count for that state, and hands the
' list to Shuffle3. Shuffle3 reshuffles that shared array on each pass and joins all passes into
' tbPairings. The state letter, repeat count and pairing array are fields shared by both methods,
' so Shuffle3 relies on redocombos having set them first.
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation
Imports System.Windows.Shapes
Imports System.Windows.Threading
Imports MahApps.Metro
Imports Microsoft.Win32


Partial Public Class PrefTest3
    Inherits System.Windows.Controls.Page


    ''' <summary>
    ''' The checked radio button decides how many indices (1 to 4) appear. A checked divider between
    ''' neighbouring indices splits them into groups, and only pairings within one group are listed.
    ''' Radio 1 ignores the dividers, radio 2 reads only CB12, radio 3 reads CB12 and CB23, and
    ''' radio 4 reads all three.
    ''' </summary>
    Private Sub redocombos(sender As Object, e As RoutedEventArgs) Handles RB_PT3_1.Checked, CB12_Divider.Checked, CB23_Divider.Checked, CB34_Divider.Checked, RB_PT3_2.Checked, RB_PT3_3.Checked, RB_PT3_4.Checked, CB12_Divider.Unchecked, CB23_Divider.Unchecked, CB34_Divider.Unchecked

        If RB_PT3_1.IsChecked Then stateindex = "A"
        Try
            If RB_PT3_2.IsChecked Then
                ' Everything after Then and before Else belongs to the Then branch. When checked,
                ' Line12 is shown and the state is C; otherwise Line12 is hidden and the state is
                ' B. Only this two-index case toggles a line here.
                If CB12_Divider.IsChecked Then Line12.Visibility = Windows.Visibility.Visible : stateindex = "C" Else Line12.Visibility = Windows.Visibility.Hidden : stateindex = "B"
            End If
        Catch ex As Exception

        End Try

        Try
            If RB_PT3_3.IsChecked Then
                ' IsChecked is nullable, so an indeterminate box matches none of these tests and
                ' stateindex keeps its previous value.
                If (CB12_Divider.IsChecked = False) And CB23_Divider.IsChecked = False Then stateindex = "D"
                If (CB12_Divider.IsChecked = True) And CB23_Divider.IsChecked = False Then stateindex = "E"
                If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True Then stateindex = "F"
                If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = True Then stateindex = "G"
            End If
        Catch ex As Exception

        End Try


        Try
            If RB_PT3_4.IsChecked Then
                ' These eight tests cover every on/off combination of the three dividers, and each
                ' gives its own letter from H to O.
                If (CB12_Divider.IsChecked = False) And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = False Then stateindex = "H"
                If (CB12_Divider.IsChecked = True) And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = False Then stateindex = "I"
                If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = False Then stateindex = "J"
                If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = True Then stateindex = "K"
                If (CB12_Divider.IsChecked = True) And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = False Then stateindex = "L"
                If CB12_Divider.IsChecked = True And CB23_Divider.IsChecked = False And CB34_Divider.IsChecked = True Then stateindex = "M"
                If CB12_Divider.IsChecked = False And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = True Then stateindex = "N"
                If (CB12_Divider.IsChecked = True) And CB23_Divider.IsChecked = True And CB34_Divider.IsChecked = True Then stateindex = "O"
            End If
        Catch ex As Exception

        End Try



        tbPairings.Text = ""

        ' repeatcount times the list length keeps each run near 80 trials. For example, B gives 20
        ' × 4 = 80, D gives 9 × 9 = 81, E gives 20 × 5 = 100 and L gives 14 × 6 = 84. A letter
        ' outside A to O changes nothing here, so the previous list and count are reused.
        Select Case stateindex
            Case "A"
                repeatcount = 80
                AB5shuffle = {"A1B1."}
            Case "B"
                repeatcount = 20
                AB5shuffle = {"A1B1.", "A1B2.", "A2B1.", "A2B2."}
            Case "C"
                repeatcount = 40
                AB5shuffle = {"A1B1.", "A2B2."}
            Case "D"
                repeatcount = 9
                AB5shuffle = {"A1B1.", "A1B2.", "A1B3.", "A2B1.", "A2B2.", "A2B3.", "A3B1.", "A3B2.", "A3B3."}
            Case "E"
                repeatcount = 20
                ' With CB12 set, index 1 stands alone and indices 2 and 3 form a group, which
                ' gives 1 + 2 × 2 = 5 pairings.
                AB5shuffle = {"A1B1.", "A2B2.", "A2B3.", "A3B2.", "A3B3."}
            Case "F"
                repeatcount = 20
                AB5shuffle = {"A1B1.", "A1B2.", "A2B1.", "A2B2.", "A3B3."}
            Case "G"
                repeatcount = 30
                AB5shuffle = {"A1B1.", "A2B2.", "A3B3."}
            Case "H"
                repeatcount = 5
                AB5shuffle = {"A1B1.", "A1B2.", "A1B3.", "A1B4.", "A2B1.", "A2B2.", "A2B3.", "A2B4.", "A3B1.", "A3B2.", "A3B3.", "A3B4.", "A4B1.", "A4B2.", "A4B3.", "A4B4."}
            Case "I"
                repeatcount = 8
                ' With only CB12 set, index 1 stands alone and indices 2 to 4 form one group,
                ' which gives 1 + 3 × 3 = 10 pairings.
                AB5shuffle = {"A1B1.", "A2B2.", "A2B3.", "A2B4.", "A3B2.", "A3B3.", "A3B4.", "A4B2.", "A4B3.", "A4B4."}
            Case "J"
                repeatcount = 10
                AB5shuffle = {"A1B1.", "A1B2.", "A2B1.", "A2B2.", "A3B3.", "A3B4.", "A4B3.", "A4B4."}
            Case "K"
                repeatcount = 8
                AB5shuffle = {"A1B1.", "A1B2.", "A1B3.", "A2B1.", "A2B2.", "A2B3.", "A3B1.", "A3B2.", "A3B3.", "A4B4."}
            Case "L"
                repeatcount = 14
                AB5shuffle = {"A1B1.", "A2B2.", "A3B3.", "A3B4.", "A4B3.", "A4B4."}
            Case "M"
                repeatcount = 14
                AB5shuffle = {"A1B1.", "A2B2.", "A2B3.", "A3B2.", "A3B3.", "A4B4."}
            Case "N"
                repeatcount = 14
                AB5shuffle = {"A1B1.", "A1B2.", "A2B1.", "A2B2.", "A3B3.", "A4B4."}
            Case "O"
                repeatcount = 20
                AB5shuffle = {"A1B1.", "A2B2.", "A3B3.", "A4B4."}
        End Select

        ' AB5shuffle is passed ByRef and is also read directly inside Shuffle3, so both names
        ' refer to the same array.
        Shuffle3(AB5shuffle)




    End Sub

    ''' <summary>
    ''' Shuffles the pairing list repeatcount times and writes the passes, one after another, into
    ''' tbPairings: five characters a pairing ("A1B2."), which setdot reads trial by trial.
    ''' </summary>
    Private Sub Shuffle3(ByRef shuffleArray As Object())
        ' The string is reset here so that sequences from earlier calls do not pile up.
        rtn5 = ""
        For i = 1 To repeatcount
            Dim newindex, k As Integer
            Dim tempValue As Object
            ' Each position is swapped with position k from GetRandom. Because the array is
            ' shuffled in place, each pass starts from the order the previous pass left.
            For newindex = 0 To shuffleArray.Length - 1
                k = GetRandom(newindex, shuffleArray.Length)
                tempValue = shuffleArray(newindex)
                shuffleArray(newindex) = shuffleArray(k)
                shuffleArray(k) = tempValue
            Next
            ' This loop reads the field AB5shuffle rather than the parameter; both hold the array
            ' that redocombos passed in.
            For Each item As String In AB5shuffle
                rtn5 = rtn5 + item
            Next
        Next
        tbPairings.Text = rtn5
    End Sub

End Class

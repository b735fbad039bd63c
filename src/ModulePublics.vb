' Holds the program-wide shared state that every form reads and writes. It keeps option lists with
' the current choice for each, and six queue slots, each with a name, trial number, trial count,
' timestamp, rect value and a string table of trial rows. StoreQueueRow routes a finished row to
' the right slot by position. A single random generator and a picture-extension check are shared
' helpers.
Imports System.Collections.ObjectModel

Module ModulePublics
    ''' <summary>
    ''' ObservableCollection raises change notifications on add and remove, so anything bound to
    ''' these lists updates without being reset.
    ''' </summary>
    Public participantlist As New ObservableCollection(Of String)
    Public selectedparticipant As String
    Public selectedrecipient As String
    Public experimenterlist As New ObservableCollection(Of String)
    Public selectedexperimenter As String
    Public locationlist As New ObservableCollection(Of String)
    Public selectedlocation As String
    Public crowdsizelist As New ObservableCollection(Of String)
    Public Selectedcrowdsize As String
    Public Selectedweather As String
    Public weatherlist As New ObservableCollection(Of String)
    Public crowdactivitylist As New ObservableCollection(Of String)
    Public Selectedcrowdactivity
    ''' <summary>
    ''' Read from the saved setting once, when the module is first touched; later changes to the
    ''' setting do not reach this field unless it is assigned again.
    ''' </summary>
    Public SelectedTemperature As Integer = My.Settings.Temperature

    Public currentlyselectedtask As String
    Public currentlyselectedtrialnum As String
    Public opencount As Integer = 0
    Public QueSubject As String
    Public Que1Name As String
    Public Que2Name As String
    Public Que3Name As String
    Public Que4Name As String
    Public Que5Name As String
    Public Que6Name As String
    Public QueueNameList As New ObservableCollection(Of String)
    Public Que1TrialNum As String
    Public Que2TrialNum As String
    Public Que3TrialNum As String
    Public Que4TrialNum As String
    Public Que5TrialNum As String
    Public Que6TrialNum As String
    Public QueueTrialNumList As New ObservableCollection(Of String)
    Public Que1Trials As Integer
    Public Que2Trials As Integer
    Public Que3Trials As Integer
    Public Que4Trials As Integer
    Public Que5Trials As Integer
    Public Que6Trials As Integer
    Public Que1TimeStamp As String
    Public Que2TimeStamp As String
    Public Que3TimeStamp As String
    Public Que4TimeStamp As String
    Public Que5TimeStamp As String
    Public Que6TimeStamp As String
    Public Que1RectName As Integer
    Public Que2RectName As Integer
    Public Que3RectName As Integer
    Public Que4RectName As Integer
    Public Que5RectName As Integer
    Public Que6RectName As Integer
    Public DVLeftToSave As Integer
    Public QueCurrentTrial As String
    Public CurrentQuePosition As Integer
    Public CurrentQueTask As String
    Public CurrentQueTrialNum As Integer
    Public NextQueTask As String
    Public OneDot_TrialSetting As Integer
    Public OneDot_ITISetting As Integer
    Public OneDot_DotSize As Integer
    Public DotColor As String
    Public SessionMode As String
    Public JustFinished As Boolean
    Public PIV_Experimenter As String
    Public PIV_Location As String
    Public PIV_Crowdsize As String
    Public PIV_Weather As String
    Public PIV_Temperature As String
    Public PIV_CrowdActivity As String
    Public ClearBB = False

    ''' <summary>
    ''' Bounds are inclusive, so each table holds rows and columns 0 to 100, which is 101 by 101
    ''' cells.
    ''' </summary>
    Public T1Data(100, 100) As String
    Public T2Data(100, 100) As String
    Public T3Data(100, 100) As String
    Public T4Data(100, 100) As String
    Public T5Data(100, 100) As String
    Public T6Data(100, 100) As String
    Public sndcnt As Integer = 0

    ''' <summary>
    ''' Stores a finished trial's row in the data table of queue slot position (T1Data..T6Data,
    ''' columns from 0) and stamps that slot's Que1TimeStamp..Que6TimeStamp, which the data viewer
    ''' reads. A position outside 1 to 6 stores nothing.
    ''' </summary>
    Public Sub StoreQueueRow(position As Integer, trial As Integer, row() As String, timestamp As String)
        ' Stays Nothing when no case matches, which is how an out-of-range position ends up
        ' writing nothing.
        Dim table(,) As String = Nothing
        Select Case position
            Case 1
                Que1TimeStamp = timestamp
                ' Arrays are reference types, so writes through table land directly in the shared
                ' T1Data; the same holds for the other slots.
                table = T1Data
            Case 2
                Que2TimeStamp = timestamp
                table = T2Data
            Case 3
                Que3TimeStamp = timestamp
                table = T3Data
            Case 4
                Que4TimeStamp = timestamp
                table = T4Data
            Case 5
                Que5TimeStamp = timestamp
                table = T5Data
            Case 6
                Que6TimeStamp = timestamp
                table = T6Data
        End Select
        ' The timestamp is already set before this check, so it is only skipped together with the
        ' row for positions outside 1 to 6.
        If table IsNot Nothing Then
            ' Example: position 3, trial 2 and a four-value row fill T3Data(2, 0) to T3Data(2, 3).
            ' A trial outside 0 to 100, or a row longer than 101 values, throws
            ' IndexOutOfRangeException, and columns past the row's length keep their old values.
            For column = 0 To row.Length - 1
                table(trial, column) = row(column)
            Next
        End If
    End Sub

    ''' <summary>
    ''' One generator for the whole program, so calls in quick succession do not repeat a seed.
    ''' </summary>
    Private ReadOnly RandomSource As New Random()

    ''' <summary>
    ''' A random whole number from min up to, but not including, maxExclusive.
    ''' </summary>
    Public Function GetRandom(min As Integer, maxExclusive As Integer) As Integer
        ' When min equals maxExclusive, Next returns min; when maxExclusive is below min, it
        ' throws ArgumentOutOfRangeException.
        Return RandomSource.Next(min, maxExclusive)
    End Function

    ''' <summary>
    ''' True when the file's extension, in any case, is .jpg, .jpeg, .png or .bmp: the pictures the
    ''' stimulus lists take.
    ''' </summary>
    Public Function IsPictureFile(path As String) As Boolean
        ' Example: "Photo.JPG" yields ".JPG", which is lowered to ".jpg" and matches. A path with
        ' no extension matches none of the four.
        Return Array.IndexOf({".jpg", ".jpeg", ".png", ".bmp"}, IO.Path.GetExtension(path).ToLowerInvariant()) >= 0
    End Function

End Module

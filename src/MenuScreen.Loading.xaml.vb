' Sets up the menu page each time it loads and tears part of it down when it unloads. On load it
' restores controls from My.Settings and shared state, and clears a group of stimulus settings
' only when opencount equals 1. It binds six observable string collections to list boxes and hands
' the same instances to shared list variables that the data-viewer combo boxes use. It then picks
' the starting tab and, for each ES slot whose stored path names an existing file, paints the
' matching rectangle with that image and shows the file name. A repeating timer started on load
' pushes each Elapsed event onto the page's dispatcher to run maintimer, and is stopped on unload.
Imports System.IO.Ports
Imports System.Threading
Imports System.Windows.Threading
Imports System.Timers
Imports System.Collections.ObjectModel
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Partial Public Class MenuScreen
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Elapsed is raised on a thread-pool thread, not the UI thread, which is why timer1_tick
    ''' forwards each tick through the dispatcher; AutoReset keeps its default of True, so the timer
    ''' fires repeatedly until Stop is called.
    ''' </summary>
    Friend WithEvents timer1 As New System.Timers.Timer

    ''' <summary>
    ''' Backing collections for the page's list boxes; because they are ObservableCollections, later
    ''' adds and removes show up in any bound control without rebinding. On load, lst1 to list6 are
    ''' also handed to the shared participant, experimenter, location, crowd size, weather and crowd
    ''' activity list variables.
    ''' </summary>
    Private lst1 As New ObservableCollection(Of String)()
    Private list2 As New ObservableCollection(Of String)()
    Private list3 As New ObservableCollection(Of String)()
    Private list4 As New ObservableCollection(Of String)()
    Private list5 As New ObservableCollection(Of String)()
    Private list6 As New ObservableCollection(Of String)()
    Private list7 As New ObservableCollection(Of String)()
    Private list8 As New ObservableCollection(Of String)()

    Private falseflag As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stopping timer1 here ends the stream of maintimer calls that window_loading started; the
    ''' same timer instance is restarted on the next Loaded, and its Elapsed handler stays wired
    ''' through WithEvents.
    ''' </summary>
    Private Sub window_unloading() Handles Me.Unloaded
        ' DVLeftToSave is set back to 0 on every unload, so its value does not carry into the next
        ' visit to the page.
        DVLeftToSave = 0
        timer1.Stop()
        ' Unload and load both hide SettingsNavFrame and navigate settingsframe back to
        ' set0empty.xaml, so whichever settings page was open, the page comes back with the frame
        ' blank and hidden.
        SettingsNavFrame.Visibility = Windows.Visibility.Hidden
        'settings frame navigation
        settingsframe.NavigationService.Navigate(New Uri("set0empty.xaml", UriKind.Relative))

    End Sub

    ''' <summary>
    ''' Runs every time the page is loaded, including each return to it, so every step here is
    ''' repeated per visit; the only one-time work is gated on opencount.
    ''' </summary>
    Private Sub window_loading() Handles Me.Loaded

        ' Mirrors the saved CursorViz flag into cursortoggle; nothing in this handler writes the
        ' setting back.
        If My.Settings.CursorViz = False Then
            cursortoggle.IsChecked = False
        Else
            cursortoggle.IsChecked = True
        End If

        'settings frame navigation
        settingsframe.NavigationService.Navigate(New Uri("set0empty.xaml", UriKind.Relative))
        SettingsNavFrame.Visibility = Windows.Visibility.Hidden


        ' Falls back to the bundled chime only when no path was saved. The same text boxes are set
        ' again further down from the setting, and the name shown there ends up as the whole
        ' string: "Stimuli/DingDing.wav" has no backslash, so LastIndexOf gives -1, and the
        ' substring starts at 0 with length 20 - (-1) - 1 = 20.
        If My.Settings.SoundPath0 = "" Then
            My.Settings.SoundPath0 = "Stimuli/DingDing.wav"
            soundchimetxt.Text = My.Settings.SoundPath0
            soundchimenametxt.Text = "DingDing"
        End If


        ' opencount keeps its value between loads and climbs by one each time, so the block below
        ' runs only on the load where it equals exactly 1; every later load leaves these settings
        ' as they are.
        opencount = opencount + 1

        ' Clears the active flags, sequence paths or folders, and sequences for MTS1, MTS2,
        ' PrefTest4 and PrefTest5, so none of those stimulus sequences held in My.Settings counts
        ' as active at that point.
        If opencount = 1 Then

            'redundant hue to prevent this from going wrong.. yes it's necessary to blank repeat all of these for all of them 

            My.Settings.MTS1_StimActive = False
            My.Settings.MTS2_StimActive = False
            My.Settings.MTS1_SeqPath = ""
            My.Settings.MTS2_SeqPath = ""
            My.Settings.MTS1_Seq = ""
            My.Settings.MTS2_Seq = ""

            My.Settings.PrefTest4_StimActive = False
            My.Settings.PrefTest4_SeqFolder = ""
            My.Settings.PrefTest4_Seq = ""

            My.Settings.PrefTest5_StimActive = False
            My.Settings.PrefTest5_SeqFolder = ""
            My.Settings.PrefTest5_Seq = ""


        End If

        ' CurrentQuePosition is set to -1 on every load, before timer1 is started.
        CurrentQuePosition = -1

        ' Interval is in milliseconds, so 10 asks for about 100 Elapsed events a second. Each
        ' event only queues maintimer on the dispatcher, and since this handler runs on that same
        ' thread, no queued maintimer can run until window_loading returns.
        timer1.Interval = 10
        timer1.Start()

        ' Each list box is pointed at its collection before its redraw routine is called, so any
        ' change the redraw makes to the collection appears in the box.
        listbox1.ItemsSource = lst1
        redrawlist()

        Listbox2.ItemsSource = list2
        redrawlist2()

        Listbox3.ItemsSource = list3
        redrawlist3()

        Listbox4.ItemsSource = list4
        redrawlist4()

        Listbox5.ItemsSource = list5
        redrawlist5()

        Listbox6.ItemsSource = list6
        redrawlist6()

        ' redrawlist7 runs without any list box being bound to list7 here, and list8 is not
        ' touched in this handler.
        redrawlist7()
        'I dont think the 8th is used. has been redefined anyways.

        'new stand-alone data viewer lists

        participantlist = lst1
        experimenterlist = list2
        locationlist = list3
        crowdsizelist = list4
        weatherlist = list5
        crowdactivitylist = list6

        ' The shared list variables refer to the same collection objects as lst1 to list6, not
        ' copies, because ObservableCollection is a reference type. Each combo box gets one as its
        ' DataContext, so the list box and the combo box for a category read the same items.
        cbsubj.DataContext = participantlist
        cbexp.DataContext = experimenterlist
        cbloc.DataContext = locationlist
        cbcrowdsize.DataContext = crowdsizelist
        cbweather.DataContext = weatherlist
        cbcrowdact.DataContext = crowdactivitylist

        ' The previous selections are restored from the shared selected values only after every
        ' DataContext has been set.
        cbsubj.SelectedItem = selectedparticipant
        cbexp.SelectedItem = selectedexperimenter
        cbloc.SelectedItem = selectedlocation
        cbcrowdsize.SelectedItem = Selectedcrowdsize
        cbweather.SelectedItem = Selectedweather
        cbcrowdact.SelectedItem = Selectedcrowdactivity


        cbtemperature.Text = My.Settings.Temperature


        soundchimetxt.Text = My.Settings.SoundPath0
        ' Shows only the file name: the substring starts one past the last backslash and runs to
        ' the end. For "C:\Sounds\bell.wav", LastIndexOf returns 9, so it starts at 10 with length
        ' 18 - 9 - 1 = 8, giving "bell.wav". A path with no backslash is shown whole, and the same
        ' expression is used for the other sound slots and every ES label.
        soundchimenametxt.Text = My.Settings.SoundPath0.Substring((My.Settings.SoundPath0.LastIndexOf("\") + 1), (My.Settings.SoundPath0.Length - My.Settings.SoundPath0.LastIndexOf("\") - 1))
        sound1txt.Text = My.Settings.SoundPath1
        sound1nametxt.Text = My.Settings.SoundPath1.Substring((My.Settings.SoundPath1.LastIndexOf("\") + 1), (My.Settings.SoundPath1.Length - My.Settings.SoundPath1.LastIndexOf("\") - 1))
        sound2txt.Text = My.Settings.SoundPath2
        sound2nametxt.Text = My.Settings.SoundPath2.Substring((My.Settings.SoundPath2.LastIndexOf("\") + 1), (My.Settings.SoundPath2.Length - My.Settings.SoundPath2.LastIndexOf("\") - 1))

        ' Selects tab index 1 and calls PopulateDataViewer only when JustFinished is True and
        ' SessionMode is "Set". Clearing JustFinished afterwards means the next load of the page
        ' opens on tab 0.
        If JustFinished = True And SessionMode = "Set" Then
            TabControl.SelectedIndex = 1
            PopulateDataViewer()
            JustFinished = False
        Else
            ' Any other load opens tab 0, including one where JustFinished is True but SessionMode
            ' is not "Set", and that case leaves JustFinished set.
            TabControl.SelectedIndex = 0
        End If

        'startup read in fidcues
        If String.IsNullOrEmpty(My.Settings.ES1Path) = False Then
            ' Every ES slot follows the same pattern. An empty or Nothing path, or a path whose
            ' file is missing, skips the slot and leaves its rectangle fill and label as they
            ' were; only an existing file is turned into an ImageBrush.
            If My.Computer.FileSystem.FileExists(My.Settings.ES1Path) = True Then
                Dim myBrush As New ImageBrush()
                ' The dialogs stored a full path, so the URI is absolute.
                myBrush.ImageSource = New BitmapImage(New Uri(My.Settings.ES1Path, UriKind.Absolute))
                ' The brush stretches the image over the whole rectangle, because an ImageBrush
                ' defaults to a Stretch of Fill.
                ES1Rect.Fill = myBrush
                ' The label gets just the file name, cut from the path the same way as the sound
                ' names.
                ES1path_lbl.Content = (My.Settings.ES1Path.Substring((My.Settings.ES1Path.LastIndexOf("\") + 1), (My.Settings.ES1Path.Length - My.Settings.ES1Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES2Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES2Path) = True Then
                Dim myBrush2 As New ImageBrush()
                myBrush2.ImageSource = New BitmapImage(New Uri(My.Settings.ES2Path, UriKind.Absolute))
                ES2Rect.Fill = myBrush2
                ES2path_lbl.Content = (My.Settings.ES2Path.Substring((My.Settings.ES2Path.LastIndexOf("\") + 1), (My.Settings.ES2Path.Length - My.Settings.ES2Path.LastIndexOf("\") - 1)))
            End If
        End If

        If String.IsNullOrEmpty(My.Settings.ES3Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES3Path) = True Then
                Dim myBrush3 As New ImageBrush()
                myBrush3.ImageSource = New BitmapImage(New Uri(My.Settings.ES3Path, UriKind.Absolute))
                ES3Rect.Fill = myBrush3
                ES3path_lbl.Content = (My.Settings.ES3Path.Substring((My.Settings.ES3Path.LastIndexOf("\") + 1), (My.Settings.ES3Path.Length - My.Settings.ES3Path.LastIndexOf("\") - 1)))
            End If
        End If

        If String.IsNullOrEmpty(My.Settings.ES4Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES4Path) = True Then
                Dim myBrush4 As New ImageBrush()
                myBrush4.ImageSource = New BitmapImage(New Uri(My.Settings.ES4Path, UriKind.Absolute))
                ES4Rect.Fill = myBrush4
                ES4path_lbl.Content = (My.Settings.ES4Path.Substring((My.Settings.ES4Path.LastIndexOf("\") + 1), (My.Settings.ES4Path.Length - My.Settings.ES4Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES5Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES5Path) = True Then
                Dim myBrush5 As New ImageBrush()
                myBrush5.ImageSource = New BitmapImage(New Uri(My.Settings.ES5Path, UriKind.Absolute))
                ES5Rect.Fill = myBrush5
                ES5path_lbl.Content = (My.Settings.ES5Path.Substring((My.Settings.ES5Path.LastIndexOf("\") + 1), (My.Settings.ES5Path.Length - My.Settings.ES5Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES6Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES6Path) = True Then
                Dim myBrush6 As New ImageBrush()
                myBrush6.ImageSource = New BitmapImage(New Uri(My.Settings.ES6Path, UriKind.Absolute))
                ES6Rect.Fill = myBrush6
                ES6path_lbl.Content = (My.Settings.ES6Path.Substring((My.Settings.ES6Path.LastIndexOf("\") + 1), (My.Settings.ES6Path.Length - My.Settings.ES6Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES7Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES7Path) = True Then
                Dim myBrush7 As New ImageBrush()
                myBrush7.ImageSource = New BitmapImage(New Uri(My.Settings.ES7Path, UriKind.Absolute))
                ES7Rect.Fill = myBrush7
                ES7path_lbl.Content = (My.Settings.ES7Path.Substring((My.Settings.ES7Path.LastIndexOf("\") + 1), (My.Settings.ES7Path.Length - My.Settings.ES7Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES8Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES8Path) = True Then
                Dim myBrush8 As New ImageBrush()
                myBrush8.ImageSource = New BitmapImage(New Uri(My.Settings.ES8Path, UriKind.Absolute))
                ES8Rect.Fill = myBrush8
                ES8path_lbl.Content = (My.Settings.ES8Path.Substring((My.Settings.ES8Path.LastIndexOf("\") + 1), (My.Settings.ES8Path.Length - My.Settings.ES8Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES9Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES9Path) = True Then
                Dim myBrush9 As New ImageBrush()
                myBrush9.ImageSource = New BitmapImage(New Uri(My.Settings.ES9Path, UriKind.Absolute))
                ES9Rect.Fill = myBrush9
                ES9path_lbl.Content = (My.Settings.ES9Path.Substring((My.Settings.ES9Path.LastIndexOf("\") + 1), (My.Settings.ES9Path.Length - My.Settings.ES9Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES10Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES10Path) = True Then
                Dim myBrush10 As New ImageBrush()
                myBrush10.ImageSource = New BitmapImage(New Uri(My.Settings.ES10Path, UriKind.Absolute))
                ES10Rect.Fill = myBrush10
                ES10path_lbl.Content = (My.Settings.ES10Path.Substring((My.Settings.ES10Path.LastIndexOf("\") + 1), (My.Settings.ES10Path.Length - My.Settings.ES10Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES11Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES11Path) = True Then
                Dim myBrush11 As New ImageBrush()
                myBrush11.ImageSource = New BitmapImage(New Uri(My.Settings.ES11Path, UriKind.Absolute))
                ES11Rect.Fill = myBrush11
                ES11path_lbl.Content = (My.Settings.ES11Path.Substring((My.Settings.ES11Path.LastIndexOf("\") + 1), (My.Settings.ES11Path.Length - My.Settings.ES11Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES12Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES12Path) = True Then
                Dim myBrush12 As New ImageBrush()
                myBrush12.ImageSource = New BitmapImage(New Uri(My.Settings.ES12Path, UriKind.Absolute))
                ES12Rect.Fill = myBrush12
                ES12path_lbl.Content = (My.Settings.ES12Path.Substring((My.Settings.ES12Path.LastIndexOf("\") + 1), (My.Settings.ES12Path.Length - My.Settings.ES12Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES13Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES13Path) = True Then
                Dim myBrush13 As New ImageBrush()
                myBrush13.ImageSource = New BitmapImage(New Uri(My.Settings.ES13Path, UriKind.Absolute))
                ES13Rect.Fill = myBrush13
                ES13path_lbl.Content = (My.Settings.ES13Path.Substring((My.Settings.ES13Path.LastIndexOf("\") + 1), (My.Settings.ES13Path.Length - My.Settings.ES13Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES14Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES14Path) = True Then
                Dim myBrush14 As New ImageBrush()
                myBrush14.ImageSource = New BitmapImage(New Uri(My.Settings.ES14Path, UriKind.Absolute))
                ES14Rect.Fill = myBrush14
                ES14path_lbl.Content = (My.Settings.ES14Path.Substring((My.Settings.ES14Path.LastIndexOf("\") + 1), (My.Settings.ES14Path.Length - My.Settings.ES14Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES15Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES15Path) = True Then
                Dim myBrush15 As New ImageBrush()
                myBrush15.ImageSource = New BitmapImage(New Uri(My.Settings.ES15Path, UriKind.Absolute))
                ES15Rect.Fill = myBrush15
                ES15path_lbl.Content = (My.Settings.ES15Path.Substring((My.Settings.ES15Path.LastIndexOf("\") + 1), (My.Settings.ES15Path.Length - My.Settings.ES15Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES16Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES16Path) = True Then
                Dim myBrush16 As New ImageBrush()
                myBrush16.ImageSource = New BitmapImage(New Uri(My.Settings.ES16Path, UriKind.Absolute))
                ES16Rect.Fill = myBrush16
                ES16path_lbl.Content = (My.Settings.ES16Path.Substring((My.Settings.ES16Path.LastIndexOf("\") + 1), (My.Settings.ES16Path.Length - My.Settings.ES16Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES17Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES17Path) = True Then
                Dim myBrush17 As New ImageBrush()
                myBrush17.ImageSource = New BitmapImage(New Uri(My.Settings.ES17Path, UriKind.Absolute))
                ES17Rect.Fill = myBrush17
                ES17path_lbl.Content = (My.Settings.ES17Path.Substring((My.Settings.ES17Path.LastIndexOf("\") + 1), (My.Settings.ES17Path.Length - My.Settings.ES17Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES18Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES18Path) = True Then
                Dim myBrush18 As New ImageBrush()
                myBrush18.ImageSource = New BitmapImage(New Uri(My.Settings.ES18Path, UriKind.Absolute))
                ES18Rect.Fill = myBrush18
                ES18path_lbl.Content = (My.Settings.ES18Path.Substring((My.Settings.ES18Path.LastIndexOf("\") + 1), (My.Settings.ES18Path.Length - My.Settings.ES18Path.LastIndexOf("\") - 1)))
            End If
        End If
        If String.IsNullOrEmpty(My.Settings.ES19Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES19Path) = True Then
                Dim myBrush19 As New ImageBrush()
                myBrush19.ImageSource = New BitmapImage(New Uri(My.Settings.ES19Path, UriKind.Absolute))
                ES19Rect.Fill = myBrush19
                ES19path_lbl.Content = (My.Settings.ES19Path.Substring((My.Settings.ES19Path.LastIndexOf("\") + 1), (My.Settings.ES19Path.Length - My.Settings.ES19Path.LastIndexOf("\") - 1)))
            End If
        End If
        ' ES20 is the last slot read here. Slots ES1 to ES20 each map to their own ESnRect and
        ' ESnpath_lbl, so a new slot needs both a block like this and those two controls.
        If String.IsNullOrEmpty(My.Settings.ES20Path) = False Then
            If My.Computer.FileSystem.FileExists(My.Settings.ES20Path) = True Then
                Dim myBrush20 As New ImageBrush()
                myBrush20.ImageSource = New BitmapImage(New Uri(My.Settings.ES20Path, UriKind.Absolute))
                ES20Rect.Fill = myBrush20
                ES20path_lbl.Content = (My.Settings.ES20Path.Substring((My.Settings.ES20Path.LastIndexOf("\") + 1), (My.Settings.ES20Path.Length - My.Settings.ES20Path.LastIndexOf("\") - 1)))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs on a thread-pool thread each time timer1 elapses, and WPF throws if page controls are
    ''' touched from such a thread, so the work is handed to the UI thread.
    ''' </summary>
    Private Sub timer1_tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer1.Elapsed
        ' BeginInvoke queues maintimer and returns at once without waiting. If maintimer takes
        ' longer than the 10 ms interval, calls build up in the dispatcher queue and run one after
        ' another on the UI thread, never in parallel.
        Me.Dispatcher.BeginInvoke(New Action(AddressOf maintimer))
    End Sub


End Class

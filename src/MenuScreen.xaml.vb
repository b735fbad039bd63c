Imports System
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Threading.Thread
Imports System.Timers
Imports System.Windows.Threading
Imports System.Runtime.CompilerServices


Imports MahApps.Metro.Controls
Imports System.Data.OleDb
Imports System.Collections.ObjectModel
Imports Phidget22
Imports Phidget22.Events
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Effects


Imports Microsoft.Win32

Partial Public Class MenuScreen
    Inherits System.Windows.Controls.Page


#Region "Collections"

#End Region


#Region "Variables"
    ''' <summary>
    ''' Holds Nothing until first assigned, so any code reading it has to allow for Nothing.
    ''' </summary>
    Private selectedbutton As String
    ''' <summary>
    ''' An Integer starts at 0. VB checks integer arithmetic for overflow by default, so counting
    ''' past 2,147,483,647 throws OverflowException instead of wrapping.
    ''' </summary>
    Private tick As Integer

#End Region

    ''' <summary>
    ''' Each control field is WithEvents, so a Handles clause anywhere in the class can bind to its
    ''' events. Assigning a different object to one of these fields rewires those handlers to the
    ''' new object, so do not replace a field at run time unless that is intended.
    ''' </summary>
    Friend WithEvents ControlScreen As System.Windows.Controls.Grid
    Friend WithEvents cbsubj As System.Windows.Controls.ComboBox
    Friend WithEvents Banner As System.Windows.Controls.Grid
    Friend WithEvents SettingsBoard As System.Windows.Controls.Grid
    Friend WithEvents WholeBoard As System.Windows.Controls.Grid
    Friend WithEvents NotificationGrid As System.Windows.Controls.Grid
    Friend WithEvents lblNotification As System.Windows.Controls.Label
    Friend WithEvents BoardBackground As System.Windows.Controls.Border
    Friend WithEvents TabControl As System.Windows.Controls.TabControl
    Friend WithEvents SessionBuilderGrid As System.Windows.Controls.Grid
    Friend WithEvents TaskGrid As System.Windows.Controls.Grid
    ''' <summary>
    ''' The tree has one header item per task family, each with numbered children. The numbers are
    ''' identifiers only. Declaration order does not follow them (DT6 comes before DT4 and DT5, and
    ''' PT3 comes last), so do not assume the numbers give an order.
    ''' </summary>
    Friend WithEvents TV1 As System.Windows.Controls.TreeView
    Friend WithEvents DTHEADER As System.Windows.Controls.TreeViewItem
    Friend WithEvents DT1 As System.Windows.Controls.TreeViewItem
    Friend WithEvents DT2 As System.Windows.Controls.TreeViewItem
    Friend WithEvents DT3 As System.Windows.Controls.TreeViewItem
    Friend WithEvents DT6 As System.Windows.Controls.TreeViewItem
    Friend WithEvents DT4 As System.Windows.Controls.TreeViewItem
    Friend WithEvents DT5 As System.Windows.Controls.TreeViewItem
    Friend WithEvents DT7 As System.Windows.Controls.TreeViewItem
    Friend WithEvents PTHEADER As System.Windows.Controls.TreeViewItem
    Friend WithEvents PT1 As System.Windows.Controls.TreeViewItem
    Friend WithEvents PT2 As System.Windows.Controls.TreeViewItem
    Friend WithEvents PT4 As System.Windows.Controls.TreeViewItem
    Friend WithEvents PT5 As System.Windows.Controls.TreeViewItem
    Friend WithEvents PT3 As System.Windows.Controls.TreeViewItem
    Friend WithEvents MTSHEADER As System.Windows.Controls.TreeViewItem
    Friend WithEvents M1 As System.Windows.Controls.TreeViewItem
    Friend WithEvents M2 As System.Windows.Controls.TreeViewItem
    Friend WithEvents DPHEADER As System.Windows.Controls.TreeViewItem
    Friend WithEvents DP1 As System.Windows.Controls.TreeViewItem
    Friend WithEvents TTTHEADER As System.Windows.Controls.TreeViewItem
    Friend WithEvents T1 As System.Windows.Controls.TreeViewItem
    Friend WithEvents T2 As System.Windows.Controls.TreeViewItem
    Friend WithEvents T3 As System.Windows.Controls.TreeViewItem
    Friend WithEvents MEMHEADER As System.Windows.Controls.TreeViewItem
    Friend WithEvents MEM1 As System.Windows.Controls.TreeViewItem
    Friend WithEvents SettingsGrid As System.Windows.Controls.Grid
    Friend WithEvents SettingsNavFrame As System.Windows.Controls.Grid
    Friend WithEvents settingsframe As System.Windows.Controls.Frame
    Friend WithEvents PIVBoard As System.Windows.Controls.Grid
    Friend WithEvents PIV As System.Windows.Controls.Grid
    Friend WithEvents cbexp As System.Windows.Controls.ComboBox
    Friend WithEvents cbloc As System.Windows.Controls.ComboBox
    Friend WithEvents cbcrowdsize As System.Windows.Controls.ComboBox
    Friend WithEvents cbweather As System.Windows.Controls.ComboBox
    Friend WithEvents cbcrowdact As System.Windows.Controls.ComboBox
    Friend WithEvents cbtemperature As System.Windows.Controls.ComboBox
    Friend WithEvents QueueBoard As System.Windows.Controls.Grid
    ''' <summary>
    ''' The queue shows six fixed name/trial label pairs, numbered 1 to 6. A seventh queued entry
    ''' has no label to appear in unless another pair is added here.
    ''' </summary>
    Friend WithEvents lblquename1 As System.Windows.Controls.Label
    Friend WithEvents lblquetrial1 As System.Windows.Controls.Label
    Friend WithEvents lblquename2 As System.Windows.Controls.Label
    Friend WithEvents lblquetrial2 As System.Windows.Controls.Label
    Friend WithEvents lblquename3 As System.Windows.Controls.Label
    Friend WithEvents lblquetrial3 As System.Windows.Controls.Label
    Friend WithEvents lblquename4 As System.Windows.Controls.Label
    Friend WithEvents lblquetrial4 As System.Windows.Controls.Label
    Friend WithEvents lblquename5 As System.Windows.Controls.Label
    Friend WithEvents lblquetrial5 As System.Windows.Controls.Label
    Friend WithEvents lblquename6 As System.Windows.Controls.Label
    Friend WithEvents lblquetrial6 As System.Windows.Controls.Label
    Friend WithEvents But_AddtoQueue As System.Windows.Controls.Button
    Friend WithEvents But_ClearQueue As System.Windows.Controls.Button
    Friend WithEvents But_Start As System.Windows.Controls.Button
    ''' <summary>
    ''' The data-view slots run from 1 to 6, the same count as the queue labels. Each slot has a
    ''' back border, a bar, a colour rectangle, labels for task, subject and time, a rim border, a
    ''' button grid, a save button and a data text box. Code that addresses a slot by its digit must
    ''' handle slot 2 separately: its bar, rim and button grid are named UpperBar, outerrim and
    ''' buttongrid, with no digit, while every other slot carries its number.
    ''' </summary>
    Friend WithEvents DVB1 As System.Windows.Controls.Grid
    Friend WithEvents DVT1back As System.Windows.Controls.Border
    Friend WithEvents UpperBar1 As System.Windows.Controls.Grid
    Friend WithEvents DVT1rect As System.Windows.Shapes.Rectangle
    Friend WithEvents lblDVT1Task As System.Windows.Controls.Label
    Friend WithEvents lblDVT1Subject As System.Windows.Controls.Label
    Friend WithEvents lblDVT1Time As System.Windows.Controls.Label
    Friend WithEvents outerrim1 As System.Windows.Controls.Border
    Friend WithEvents buttongrid1 As System.Windows.Controls.Grid
    Friend WithEvents ButSaveT1 As System.Windows.Controls.Button
    Friend WithEvents T1DataBox As System.Windows.Controls.TextBox
    Friend WithEvents DVB2 As System.Windows.Controls.Grid
    Friend WithEvents DVT2back As System.Windows.Controls.Border
    Friend WithEvents UpperBar As System.Windows.Controls.Grid
    Friend WithEvents DVT2rect As System.Windows.Shapes.Rectangle
    Friend WithEvents lblDVT2Task As System.Windows.Controls.Label
    Friend WithEvents lblDVT2Subject As System.Windows.Controls.Label
    Friend WithEvents lblDVT2Time As System.Windows.Controls.Label
    Friend WithEvents outerrim As System.Windows.Controls.Border
    Friend WithEvents buttongrid As System.Windows.Controls.Grid
    Friend WithEvents ButSaveT2 As System.Windows.Controls.Button
    Friend WithEvents T2DataBox As System.Windows.Controls.TextBox
    Friend WithEvents DVB3 As System.Windows.Controls.Grid
    Friend WithEvents DVT3back As System.Windows.Controls.Border
    Friend WithEvents UpperBar3 As System.Windows.Controls.Grid
    Friend WithEvents DVT3rect As System.Windows.Shapes.Rectangle
    Friend WithEvents lblDVT3Task As System.Windows.Controls.Label
    Friend WithEvents lblDVT3Subject As System.Windows.Controls.Label
    Friend WithEvents lblDVT3Time As System.Windows.Controls.Label
    Friend WithEvents outerrim3 As System.Windows.Controls.Border
    Friend WithEvents buttongrid3 As System.Windows.Controls.Grid
    Friend WithEvents ButSaveT3 As System.Windows.Controls.Button
    Friend WithEvents T3DataBox As System.Windows.Controls.TextBox
    Friend WithEvents DVB4 As System.Windows.Controls.Grid
    Friend WithEvents DVT4back As System.Windows.Controls.Border
    Friend WithEvents UpperBar4 As System.Windows.Controls.Grid
    Friend WithEvents DVT4rect As System.Windows.Shapes.Rectangle
    Friend WithEvents lblDVT4Task As System.Windows.Controls.Label
    Friend WithEvents lblDVT4Subject As System.Windows.Controls.Label
    Friend WithEvents lblDVT4Time As System.Windows.Controls.Label
    Friend WithEvents outerrim4 As System.Windows.Controls.Border
    Friend WithEvents buttongrid4 As System.Windows.Controls.Grid
    Friend WithEvents ButSaveT4 As System.Windows.Controls.Button
    Friend WithEvents T4DataBox As System.Windows.Controls.TextBox
    Friend WithEvents DVB5 As System.Windows.Controls.Grid
    Friend WithEvents DVT5back As System.Windows.Controls.Border
    Friend WithEvents UpperBar5 As System.Windows.Controls.Grid
    Friend WithEvents DVT5rect As System.Windows.Shapes.Rectangle
    Friend WithEvents lblDVT5Task As System.Windows.Controls.Label
    Friend WithEvents lblDVT5Subject As System.Windows.Controls.Label
    Friend WithEvents lblDVT5Time As System.Windows.Controls.Label
    Friend WithEvents outerrim5 As System.Windows.Controls.Border
    Friend WithEvents buttongrid5 As System.Windows.Controls.Grid
    Friend WithEvents ButSaveT5 As System.Windows.Controls.Button
    Friend WithEvents T5DataBox As System.Windows.Controls.TextBox
    Friend WithEvents DVB6 As System.Windows.Controls.Grid
    Friend WithEvents DVT6back As System.Windows.Controls.Border
    Friend WithEvents UpperBar6 As System.Windows.Controls.Grid
    Friend WithEvents DVT6rect As System.Windows.Shapes.Rectangle
    Friend WithEvents lblDVT6Task As System.Windows.Controls.Label
    Friend WithEvents lblDVT6Subject As System.Windows.Controls.Label
    Friend WithEvents lblDVT6Time As System.Windows.Controls.Label
    Friend WithEvents outerrim6 As System.Windows.Controls.Border
    Friend WithEvents buttongrid6 As System.Windows.Controls.Grid
    Friend WithEvents ButSaveT6 As System.Windows.Controls.Button
    Friend WithEvents T6DataBox As System.Windows.Controls.TextBox
    Friend WithEvents SubjectListMaker As System.Windows.Controls.Grid
    ''' <summary>
    ''' Each list-maker grid has a list view, an entry box and an add button for one condition:
    ''' subjects, experimenters, locations, crowd size, weather and crowd activity. Only the
    ''' location and weather makers have a clear button, and only the subject maker has the three
    ''' preset buttons.
    ''' </summary>
    Friend WithEvents listbox1 As System.Windows.Controls.ListView
    Friend WithEvents TBoxAddSub As System.Windows.Controls.TextBox
    Friend WithEvents ButAddsub As System.Windows.Controls.Button
    Friend WithEvents ButPreset1 As System.Windows.Controls.Button
    Friend WithEvents ButPreset2 As System.Windows.Controls.Button
    Friend WithEvents ButPreset3 As System.Windows.Controls.Button
    Friend WithEvents ExpListMaker As System.Windows.Controls.Grid
    Friend WithEvents Listbox2 As System.Windows.Controls.ListView
    Friend WithEvents TBoxAddExp As System.Windows.Controls.TextBox
    Friend WithEvents ButAddexp As System.Windows.Controls.Button
    Friend WithEvents LocListMaker As System.Windows.Controls.Grid
    Friend WithEvents Listbox3 As System.Windows.Controls.ListView
    Friend WithEvents TBoxAddLoc As System.Windows.Controls.TextBox
    Friend WithEvents ButAddloc As System.Windows.Controls.Button
    Friend WithEvents ButLocClear As System.Windows.Controls.Button
    Friend WithEvents CrowdListMaker As System.Windows.Controls.Grid
    Friend WithEvents Listbox4 As System.Windows.Controls.ListView
    Friend WithEvents TBoxAddCrowd As System.Windows.Controls.TextBox
    Friend WithEvents ButAddCrowd As System.Windows.Controls.Button
    Friend WithEvents WeatherListMaker As System.Windows.Controls.Grid
    Friend WithEvents Listbox5 As System.Windows.Controls.ListView
    Friend WithEvents TBoxAddWeather As System.Windows.Controls.TextBox
    Friend WithEvents ButAddWeather As System.Windows.Controls.Button
    Friend WithEvents ButWeatherClear As System.Windows.Controls.Button
    Friend WithEvents CrowdActListMaker As System.Windows.Controls.Grid
    Friend WithEvents Listbox6 As System.Windows.Controls.ListView
    Friend WithEvents TBoxAddCrowdAct As System.Windows.Controls.TextBox
    Friend WithEvents ButAddCrowdAct As System.Windows.Controls.Button
    Friend WithEvents prefbox As System.Windows.Controls.Grid
    Friend WithEvents togglecontrol As System.Windows.Controls.Grid
    Friend WithEvents PhidgetsToggle As MahApps.Metro.Controls.ToggleSwitch
    Friend WithEvents togglecontrol1 As System.Windows.Controls.Grid
    Friend WithEvents cursortoggle As MahApps.Metro.Controls.ToggleSwitch
    ''' <summary>
    ''' The chime, sound A and sound B rows each have a choose button, a test button, a clear
    ''' button, a path box and a name box. The chime row also has the chimedefult button. Keep the
    ''' three rows parallel when adding or renaming controls, or code that treats them alike will
    ''' miss one.
    ''' </summary>
    Friend WithEvents soundbox As System.Windows.Controls.Grid
    Friend WithEvents chimesound1 As System.Windows.Controls.Button
    Friend WithEvents chimedefult As System.Windows.Controls.Button
    Friend WithEvents testChimeSound As System.Windows.Controls.Button
    Friend WithEvents clearchimeSound As System.Windows.Controls.Button
    Friend WithEvents soundchimetxt As System.Windows.Controls.TextBox
    Friend WithEvents soundchimenametxt As System.Windows.Controls.TextBox
    Friend WithEvents bsound1 As System.Windows.Controls.Button
    Friend WithEvents testASound As System.Windows.Controls.Button
    Friend WithEvents clearASound As System.Windows.Controls.Button
    Friend WithEvents sound1txt As System.Windows.Controls.TextBox
    Friend WithEvents sound1nametxt As System.Windows.Controls.TextBox
    Friend WithEvents bsound2 As System.Windows.Controls.Button
    Friend WithEvents testBSound As System.Windows.Controls.Button
    Friend WithEvents clearBSound As System.Windows.Controls.Button
    Friend WithEvents sound2txt As System.Windows.Controls.TextBox
    Friend WithEvents sound2nametxt As System.Windows.Controls.TextBox
    ''' <summary>
    ''' The ES entries run from 1 to 20, each with a subject label, a button, a path label and a
    ''' rectangle. They are declared one by one, so there is no collection to loop over; a
    ''' twenty-first entry needs all four fields added here.
    ''' </summary>
    Friend WithEvents ES1Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES1But As System.Windows.Controls.Button
    Friend WithEvents ES1path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES1Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES2Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES2But As System.Windows.Controls.Button
    Friend WithEvents ES2path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES2Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES3Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES3But As System.Windows.Controls.Button
    Friend WithEvents ES3path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES3Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES4Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES4But As System.Windows.Controls.Button
    Friend WithEvents ES4path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES4Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES5Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES5But As System.Windows.Controls.Button
    Friend WithEvents ES5path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES5Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES6Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES6But As System.Windows.Controls.Button
    Friend WithEvents ES6path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES6Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES7Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES7But As System.Windows.Controls.Button
    Friend WithEvents ES7path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES7Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES8Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES8But As System.Windows.Controls.Button
    Friend WithEvents ES8path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES8Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES9Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES9But As System.Windows.Controls.Button
    Friend WithEvents ES9path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES9Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES10Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES10But As System.Windows.Controls.Button
    Friend WithEvents ES10path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES10Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES11Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES11But As System.Windows.Controls.Button
    Friend WithEvents ES11path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES11Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES12Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES12But As System.Windows.Controls.Button
    Friend WithEvents ES12path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES12Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES13Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES13But As System.Windows.Controls.Button
    Friend WithEvents ES13path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES13Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES14Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES14But As System.Windows.Controls.Button
    Friend WithEvents ES14path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES14Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES15Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES15But As System.Windows.Controls.Button
    Friend WithEvents ES15path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES15Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES16Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES16But As System.Windows.Controls.Button
    Friend WithEvents ES16path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES16Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES17Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES17But As System.Windows.Controls.Button
    Friend WithEvents ES17path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES17Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES18Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES18But As System.Windows.Controls.Button
    Friend WithEvents ES18path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES18Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES19Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES19But As System.Windows.Controls.Button
    Friend WithEvents ES19path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES19Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents ES20Sub_lbl As System.Windows.Controls.Label
    Friend WithEvents ES20But As System.Windows.Controls.Button
    Friend WithEvents ES20path_lbl As System.Windows.Controls.Label
    Friend WithEvents ES20Rect As System.Windows.Shapes.Rectangle
    Friend WithEvents textBlock As System.Windows.Controls.TextBlock
    Friend WithEvents ButtonBoard As System.Windows.Controls.Grid
    ''' <summary>
    ''' Each task family has a control grid holding a button grid, a play/pause button and a label
    ''' grid. The memory family declares no label grid, so code written to serve all families has to
    ''' skip it there.
    ''' </summary>
    Friend WithEvents DotButtonControl As System.Windows.Controls.Grid
    Friend WithEvents ButtonStuff As System.Windows.Controls.Grid
    Friend WithEvents pauseplay As System.Windows.Controls.Button
    Friend WithEvents LabelStuff As System.Windows.Controls.Grid
    Friend WithEvents PTButtonControl As System.Windows.Controls.Grid
    Friend WithEvents ButtonStuff2 As System.Windows.Controls.Grid
    Friend WithEvents pauseplay1 As System.Windows.Controls.Button
    Friend WithEvents LabelStuff2 As System.Windows.Controls.Grid
    Friend WithEvents MemButtonControl As System.Windows.Controls.Grid
    Friend WithEvents ButtonStuff4 As System.Windows.Controls.Grid
    Friend WithEvents MemoryPlay As System.Windows.Controls.Button
    Friend WithEvents MTSButtonControl As System.Windows.Controls.Grid
    Friend WithEvents MTSButtonStuff As System.Windows.Controls.Grid
    Friend WithEvents MTSpauseplay As System.Windows.Controls.Button
    Friend WithEvents LabelStuff4 As System.Windows.Controls.Grid
    Friend WithEvents TicTacToeButtonControl As System.Windows.Controls.Grid
    Friend WithEvents TTTButtonStuff As System.Windows.Controls.Grid
    Friend WithEvents TTTpauseplay As System.Windows.Controls.Button
    Friend WithEvents LabelStuff5 As System.Windows.Controls.Grid
    Friend WithEvents DotProbeButtonControl As System.Windows.Controls.Grid
    Friend WithEvents DotProbeButtonStuff As System.Windows.Controls.Grid
    Friend WithEvents dppauseplay As System.Windows.Controls.Button
    Friend WithEvents dpLabelStuff As System.Windows.Controls.Grid
    Friend WithEvents SlideshowButtonControl As System.Windows.Controls.Grid
    Friend WithEvents SSButtonStuff As System.Windows.Controls.Grid
    Friend WithEvents SSpauseplay As System.Windows.Controls.Button
    Friend WithEvents LabelStuff6 As System.Windows.Controls.Grid
    Friend WithEvents lbl1 As System.Windows.Controls.Label

End Class

' Holds the shared state of the facade modelling form: the facade data object, lists of drawing
' elements and corner points, the brushes, pens and font used for drawing, transformation
' matrices, message texts, error flags, and the resource and temporary folder paths. All of these
' are public fields with initializers, so they are set up when the form is constructed, before the
' constructor body calls InitializeComponent. The form then releases its component container in
' Dispose before handing off to the base class.
Imports System.Math
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Resources
Imports System.Threading


Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

    Public FassadeDB As New Fassade
    Public drwDB As New ArrayList

    Public drwAktElements As New ArrayList ' Umrisszeichnung
    ''' <summary>
    ''' The initializer reads Me.ForeColor after MyBase.New but before InitializeComponent runs. A
    ''' foreground colour set in the designer is therefore not picked up by this brush; it keeps the
    ''' colour the form has at that moment.
    ''' </summary>
    Public br As New SolidBrush(Me.ForeColor)
    Public brakt As New SolidBrush(Color.Red)
    Public BrAktFeld As New SolidBrush(Color.LightPink)
    Public BrFeld As New SolidBrush(Color.LightBlue)
    Public BrF As New SolidBrush(Color.DarkGray)
    Public Brw As New SolidBrush(Color.White)
    Public pnv As New Pen(Color.Black)
    Public pnh As New Pen(Color.Black)
    Public BrRand As New SolidBrush(Color.LightBlue)
    Public pnakt As New Pen(Color.Red)
    Public BrV As New SolidBrush(Color.DarkGray)
    Public Brh As New SolidBrush(Color.DarkGray)
    Public font1 As New Font("Arial", 7)
    Public normalcursor As Cursor = Cursors.Default 'normal cursor to draw in the view
    Public waitcursor As Cursor = Cursors.WaitCursor ' this cursor will be showen when a messge is shown, and during program start tasks

    'Dormerio
    Public GlobalMatrix(3, 3) As Double
    ''' <summary>
    ''' A VB bound of 3 means indices 0 to 3, so this matrix and GlobalMatrix are each 4 by 4, which
    ''' is 16 Doubles starting at 0.
    ''' </summary>
    Public invGlobalMatrix(3, 3) As Double
    ''' <summary>
    ''' Every name here is a Double that starts at 0, including the counts NumWindows, NumBalcony
    ''' and NumEntrance.
    ''' </summary>
    Public pt, pt1, pt2, eckp1, eckp2, Anchor, dim1, dim2, dim3, NumWindows, NumBalcony, NumEntrance, WallHight As Double
    ''' <summary>
    ''' Both epoints arrays are declared without bounds and stay Nothing until a ReDim gives them a
    ''' size.
    ''' </summary>
    Public epoints1(,) As Double
    Public epoints2(,) As Double
    ''' <summary>
    ''' Each cadPunkt array has three elements, indices 0 to 2.
    ''' </summary>
    Public cadPunkt1(2) As Double
    Public cadPunkt2(2) As Double
    Public cadPunkt3(2) As Double
    ''' <summary>
    ''' These strings start as Nothing, not as empty strings, until they are assigned.
    ''' </summary>
    Public ordnerpfad, tempIDPfad, ActiveVWFileName, AngleOfActive As String
    Public DormerioVersion As String = "2008.0"


    Public Positivliste As New ArrayList ' Variable in der die Eckpunkte der Positiven Bauteile abgelegt werden, es wird immer nur eine Stelle benötigt
    Public Negativliste As New ArrayList 'Variable in der die Eckpunkte der negativen Bauteile abgelegt werden, es wird immer nur eine Stelle benötigt
    Public xlist As New ArrayList
    Public ylist As New ArrayList

    Public NOI_DB As New NOI_DOCUMENT
    Public Vorlage As New NOI_BASIS_MACROPLACEMENT
    Public VorlageFeld As New NOI_BASIS_MACROPLACEMENT
    Public VorlageHElement As New NOI_BASIS_MACROPLACEMENT
    Public VorlageVElement As New NOI_BASIS_MACROPLACEMENT
    Public VorlageHDS As New NOI_BASIS_MACROPLACEMENT
    Public VorlageHFU As New NOI_BASIS_MACROPLACEMENT
    Public VorlageHZA As New NOI_BASIS_MACROPLACEMENT
    Public VorlageHFB As New NOI_BASIS_MACROPLACEMENT
    Public VorlageVDS As New NOI_BASIS_MACROPLACEMENT
    Public VorlageVFU As New NOI_BASIS_MACROPLACEMENT
    Public VorlageVZL As New NOI_BASIS_MACROPLACEMENT
    Public VorlageVZR As New NOI_BASIS_MACROPLACEMENT
    Public VorlageEFL As New NOI_BASIS_MACROPLACEMENT
    Public VorlageEPA As New NOI_BASIS_MACROPLACEMENT
    Public VorlageEFR As New NOI_BASIS_MACROPLACEMENT
    Public VorlageEFK As New NOI_BASIS_MACROPLACEMENT
    Public VorlageEFS As New NOI_BASIS_MACROPLACEMENT
    Public VorlageETR As New NOI_BASIS_MACROPLACEMENT
    Public VorlageETL As New NOI_BASIS_MACROPLACEMENT
    Public VorlageET2 As New NOI_BASIS_MACROPLACEMENT
    Public VorlageEX As New NOI_BASIS_MACROPLACEMENT
    Public tip As New ToolTip
    Public strMsgBoxDormerioFunctionClose_interaction As String = "Program is in menue interaction, to continue terminate menueinteraction"
    Public strMsgBoxDormerioFunctionClose_ndw As String = "a free ndw file or free plan is open, to continue close the free ndw or plan files"

    ''' <summary>
    ''' Chr(13) puts a carriage return into the text, so the message box shows the second sentence
    ''' on a new line.
    ''' </summary>
    Public strMsgRegReadError As String = "An error occurred while reading the registry," & Chr(13) & _
                                     "the Programm will be terminated"
    Public strMsgReadResXFile As String = "file not found," & Chr(13) & "the Programm will be terminated"
    Public RegReadError As Boolean = False
    Public ReadResXError As Boolean = False
    Public b_com_controlledPathes_is_OK As Boolean = False ' this flag is set, when the aktual used pathes for the com controll are checked if they are OK
    Public workingModeError As Boolean = False
    Public b_additionalMessagesIsEnabled As Boolean = False
    Public b_additionalRegMessagesIsEnabled As Boolean = False

    ''' <summary>
    ''' These folder paths are relative, so they are resolved against the process's current working
    ''' directory, not the executable's folder.
    ''' </summary>
    Public RESFolder As String = "..\Etc\FacadeModeler\"
    Public TMPFolder As String = "..\USR\Local\FacadeModeler\"
    Public HLPFolder As String = "..\hlp\"

    ''' <summary>
    ''' The concatenation is done once at construction, using RESFolder because that field is
    ''' declared and initialized earlier. Changing RESFolder later does not update these three
    ''' paths.
    ''' </summary>
    Public RESXconfig As String = RESFolder + "cfg.resx"
    Public RESXlink As String = RESFolder + "link_de-DE.resx"
    Public RESXdeu As String = RESFolder + "lang_deu.resx"

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Field initializers run between MyBase.New and InitializeComponent, so every field above
    ''' already has its value when the controls are created.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The component container is disposed only on an explicit dispose (disposing True) and only if
    ''' it exists. The base class is disposed in both cases.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Private WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Private WithEvents RadioButtonSpalte As System.Windows.Forms.RadioButton
    Private WithEvents RadioButtonZeile As System.Windows.Forms.RadioButton

#End Region

End Class

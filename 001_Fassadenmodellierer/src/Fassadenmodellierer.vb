' Declares the state of a Windows Forms form: references to its controls, menu items, timer, file
' dialogs and list columns, plus private fields for sizes, divisions, flags, file names, template
' strings, interface texts and resource paths. No method appears here, so each field keeps its
' language default (0, 0.0, False or Nothing) until it is assigned. The WithEvents fields let
' Handles clauses bind event handlers to the controls. Because the class is Partial, these
' declarations merge with every other Partial declaration of Fassadenmodellierer into one form
' type. Option Strict Off permits implicit narrowing conversions and late-bound calls, which
' governs how the numeric, string and Object fields below convert; Option Explicit On still
' requires every variable to be declared.
Option Strict Off
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Math
Imports System.Security
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports System.Threading
Imports System.Resources
Imports NALLCOMSERVERLib


Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Friend makes each control reference visible throughout the assembly, and WithEvents lets
    ''' Handles clauses attach to it. Assigning a different control to one of these fields detaches
    ''' those handlers from the old control and attaches them to the new one. Each field is Nothing
    ''' until assigned, so touching a member before then raises a NullReferenceException.
    ''' </summary>
    Friend WithEvents RadioButtonFeld As System.Windows.Forms.RadioButton
    Friend WithEvents PanelElement As System.Windows.Forms.Panel
    ''' <summary>
    ''' A RadioButton with AutoCheck set unchecks its siblings only within the same parent
    ''' container, so RadioButtonEFixL, EFixR, EFixO and EFixU exclude one another only when they
    ''' share one parent.
    ''' </summary>
    Friend WithEvents RadioButtonEFixR As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxETeilung As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonFGroessePick As System.Windows.Forms.Button
    Friend WithEvents RadioButtonEFixL As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonFGroesseUebernehmen As System.Windows.Forms.Button
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal that must stay between Minimum and Maximum, or setting it
    ''' throws ArgumentOutOfRangeException; under Option Strict Off, copying it into an Integer
    ''' field rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Friend WithEvents NumericUpDownETeilungH As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonRekonstrAusAttr As System.Windows.Forms.Button
    Friend WithEvents LabelCode As System.Windows.Forms.Label
    Friend WithEvents LabelDescription As System.Windows.Forms.Label
    Friend WithEvents LabelLageInfoOK As System.Windows.Forms.Label
    ''' <summary>
    ''' A StatusBar displays its own Text only while ShowPanels is False; with panels shown, text
    ''' has to go into its Panels collection instead.
    ''' </summary>
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents RadioButtonEFixO As System.Windows.Forms.RadioButton
    Friend WithEvents LabelFTPPreview As System.Windows.Forms.Label
    Friend WithEvents GroupBoxFTyp As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxVorlage As System.Windows.Forms.ComboBox
    Friend WithEvents LabelETeilungH As System.Windows.Forms.Label
    Friend WithEvents RadioButtonETypPA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonETypFS As System.Windows.Forms.RadioButton
    Friend WithEvents LabelLageInfo As System.Windows.Forms.Label
    Friend WithEvents Buttontest2 As System.Windows.Forms.Button
    Friend WithEvents ButtonTest As System.Windows.Forms.Button
    ''' <summary>
    ''' A System.Windows.Forms.Timer starts disabled and raises Tick on the thread that owns the
    ''' form, so its handler can update controls directly without Invoke, but a slow Tick handler
    ''' stalls the user interface.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents RadioButtonFTypV As System.Windows.Forms.RadioButton
    Friend WithEvents LabelXML1 As System.Windows.Forms.Label
    Friend WithEvents LabelXML As System.Windows.Forms.Label
    Friend WithEvents LabelETeilungV As System.Windows.Forms.Label
    ''' <summary>
    ''' These MenuItem objects belong to the classic MainMenu and ContextMenu model and report
    ''' selection through their Click event.
    ''' </summary>
    Friend WithEvents MenuItemHelpContent As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSave1 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ColumnHeader captions appear only when the owning ListView is in Details view, and on-screen
    ''' column order follows that ListView's Columns collection, not the order of these field
    ''' declarations.
    ''' </summary>
    Friend WithEvents FassadeFlaeche As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonAbbrechen As System.Windows.Forms.Button
    Friend WithEvents FassadeGroesseH As System.Windows.Forms.ColumnHeader
    Friend WithEvents FassadeGroesseV As System.Windows.Forms.ColumnHeader
    Friend WithEvents NumericUpDownETeilungV As System.Windows.Forms.NumericUpDown
    Friend WithEvents FassadeFelder As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBoxFixH As System.Windows.Forms.GroupBox
    Friend WithEvents FeldElementTyp As System.Windows.Forms.ColumnHeader
    Friend WithEvents FeldFlaeche As System.Windows.Forms.ColumnHeader
    Friend WithEvents FeldGroesseH As System.Windows.Forms.ColumnHeader
    Friend WithEvents FeldGroesseV As System.Windows.Forms.ColumnHeader
    Friend WithEvents EAnzahl As System.Windows.Forms.ColumnHeader
    Friend WithEvents VElementTyp As System.Windows.Forms.ColumnHeader
    Friend WithEvents VLaenge As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBoxEPosition As System.Windows.Forms.GroupBox
    Friend WithEvents VAnzahl As System.Windows.Forms.ColumnHeader
    Friend WithEvents RadioButtonEFixU As System.Windows.Forms.RadioButton
    Friend WithEvents HElementTyp As System.Windows.Forms.ColumnHeader
    Friend WithEvents HLaenge As System.Windows.Forms.ColumnHeader
    Friend WithEvents HAnzahl As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Each ListView row is a ListViewItem whose text fills the first column and whose SubItems
    ''' fill the following ones, so values have to be added in column order to line up under the
    ''' headers above.
    ''' </summary>
    Friend WithEvents ListViewFassade As System.Windows.Forms.ListView
    Friend WithEvents ListViewFelder As System.Windows.Forms.ListView
    Friend WithEvents GroupBoxEVerbindung As System.Windows.Forms.GroupBox
    Friend WithEvents ListViewHElemente As System.Windows.Forms.ListView
    Friend WithEvents GroupBoxFassade As System.Windows.Forms.GroupBox
    Friend WithEvents LabelEPositionH As System.Windows.Forms.Label
    Friend WithEvents ListViewVElemente As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Most text boxes here have a check box with the same suffix (HFB, HZA, EX, FGL, EFS, EPA,
    ''' EFK, ET2, ETR, ETL, EGL, VZR, VZL, VFU); TextBoxHDS, TextBoxHFU, TextBoxHPR, TextBoxVDS,
    ''' TextBoxVPR and the two TextBoxEGroesse fields have none. Every one of these suffixes also
    ''' appears in a strVorl field declared further down.
    ''' </summary>
    Friend WithEvents TextBoxHFB As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxHZA As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEX As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxEX As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxFGL As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxFGL As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxEFS As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxEFS As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxEPA As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxEPA As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxEFK As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxEFK As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButtonEVerbH1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxET2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelEPositionV As System.Windows.Forms.Label
    Friend WithEvents CheckBoxET2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxETR As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxEGL As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxETR As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxETL As System.Windows.Forms.CheckBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents TextBoxETL As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEGL As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxVZR As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxVZR As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxVZL As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxVFU As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButtonEVerbH2 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxVZL As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxVDS As System.Windows.Forms.TextBox
    Friend WithEvents LabelEGroesseH As System.Windows.Forms.Label
    Friend WithEvents TextBoxVFU As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxVPR As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonFTypx As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxHFB As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHZA As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxHDS As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxHFU As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxHPR As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms a file, so the result has to
    ''' be checked before FileName is used.
    ''' </summary>
    Friend WithEvents SaveFileDialogCfg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialogCfg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ButtonSaveTab2 As System.Windows.Forms.Button
    Friend WithEvents ButtonLoadTab2 As System.Windows.Forms.Button
    Friend WithEvents LabelEGroesseV As System.Windows.Forms.Label
    Friend WithEvents RadioButtonEVerbV1 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxSumme As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxEGroesseH As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEGroesseV As System.Windows.Forms.TextBox

#Region " Variablendeklaration "
    ''' <summary>
    ''' components stays Nothing until a container is created for it, so disposal through it has to
    ''' test for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer 'Variable zur Nutzung von Instanzen, wird generiert im leeren Konstruktor

    Private ComFehler As Boolean    'Variable zur Mitprotokollierung der COM Fehler in der Registry

    '****************************************************************************************************************
    '' variablen zur steuerung der neuen versionsdatei EnhancedConfig.xml
    '*****************************************************************************************************************
    Private EnhancedConfig As Boolean
    ''' <summary>
    ''' Like every Boolean field in this class, these flags start as False, so whatever they switch
    ''' on stays off until one is set to True.
    ''' </summary>
    Private SaveLastState As Boolean
    Private EnableDragDrop As Boolean
    Private FirstInputPoints As Boolean
    Private RedrawOnResize As Boolean
    Private fokus As Boolean

    'DB= 'DataBank
    Private dEspilon, Rasterung As Double
    'Chk dient zur Bestimmung der zu verändernden Fassade, Zeile, Spalte ( Fassade->Zeile->Spalte->Feld->E-Element)
    Private ChkFassade, ChkZeile, ChkSpalte, ChkFeld As Boolean
    ''' <summary>
    ''' These four are Integers while the sizes on the next line are Doubles; under Option Strict
    ''' Off a size assigned to one of them is rounded silently, half to even, so 4.5 stores 4 and
    ''' 5.5 stores 6.
    ''' </summary>
    Private FTeilungH, FTeilungV, FPositionH, FPositionV As Integer
    Private FGroesseH, FGroesseV As Double
    Private FFormRechteck, FFormDiagonalL As Boolean
    ''' <summary>
    ''' All five start at 0; the same suffix set _E, _L, _R, _O, _U repeats for the Z, S and E
    ''' groups below, each in its own Integer fields.
    ''' </summary>
    Private F_E, F_L, F_R, F_O, F_U As Integer
    Private FTypV, FTypX, FTypH, FTypVopt, FTypHopt, FTypVH As Boolean
    ''' <summary>
    ''' FVerbH and FVerbV are Integers, whereas the EVerb fields further down are four independent
    ''' Booleans that nothing in their declaration keeps mutually exclusive.
    ''' </summary>
    Private FVerbH, FVerbV As Integer
    Private FFix As Fix
    Private FElementTyp As String

    Private FTlgGroesseH, FTlgGroesseV, FTlgGroesseRestH, FTlgGroesseRestV As Double
    Private ZGroesseH, ZGroesseV As Double
    Private ZTeilungH, ZPositionV As Integer
    Private ZFormRechteck, ZFormDiagonalL As Boolean
    Private Z_E, Z_L, Z_R, Z_O, Z_U As Integer
    Private ZTypV As Boolean
    Private ZFix As Fix

    Private SGroesseH, SGroesseV As Double
    Private SPositionH, STeilungV As Integer
    Private S_E, S_L, S_R, S_O, S_U As Integer
    Private SFix As Fix

    Private EPositionH, EPositionV As Integer
    Private EGroesseH, EGroesseV As Double
    ''' <summary>
    ''' These strings sit beside the Double sizes on the line above; under Option Strict Off a
    ''' string assigned to a Double is parsed with the current culture, so "1,5" gives 1.5 under
    ''' German settings but 15 under US English settings, and non-numeric text throws
    ''' InvalidCastException.
    ''' </summary>
    Private strEGroesseV, strEGroesseH As String
    Private EFormRechteck, EFormDiagonalL As Boolean
    Private E_E, E_L, E_R, E_O, E_U As Integer
    Private EVerbH1, EVerbH2, EVerbV1, EVerbV2 As Boolean
    Private EFix As Fix
    ''' <summary>
    ''' ETeilungV and EteilungH differ in capitalization, but Visual Basic names are
    ''' case-insensitive, so ETeilungH, eteilungh and EteilungH all refer to this same field.
    ''' </summary>
    Private ETeilungV, EteilungH As Integer

    Private ETyp, VTyp, HTyp As String  'Position in Inifile
    Private rahmenl, rahmenr, rahmenu, rahmeno As Integer
    'Bedingungszuweisung für Veränderungen
    Private chkSumme As Boolean
    Private FTypgeaendert, ETypgeaendert As Boolean
    Private TeilungHgeaendert, TeilungVgeaendert As Boolean
    Private GroesseVgeaendert, GroesseHgeaendert As Boolean
    Private Verbindunggeaendert, ERandgeaendert As Boolean
    Private regen As Boolean 'zur Neuerfassung der Punkteverschiebung
    Private tmpTlgH, tmpTlgV As String 'neues Format um TeilungSpacing zu validieren
    ''' <summary>
    ''' drwFactor starts at 0.0; dividing a Double by it yields Infinity or NaN instead of throwing,
    ''' and multiplying by it turns every result into zero, so values built from it before
    ''' assignment are zero or infinite rather than an error.
    ''' </summary>
    Private drwFactor As Double
    Private strtextbox As String
    Private ausgabestr As String
    Private chkGlobalMatrix As Boolean
    Private korrekturH, korrekturV, ungenau, ungenaum As Double
    Private offsetx, offsety As Double
    Private fugeV As Integer 'Fuge hinzufügen vertikal
    Private drwaktoffsetfeld As Integer 'aktuelles Feld, dass beim vertikalen Hinzufügen verjüngt bzw vert. Offset verursacht
    Private drwBreiteV As Integer

    'File-Sachen
    Private ordner, VorlageName, AusgabeName, Dateiname, DateiPath, sfile As String
    Private strsaved As String
    Private strUnbenannt As String
    ''' <summary>
    ''' m_DateiName and Dateiname, declared on the line above, are two separate fields; only the m_
    ''' prefix tells them apart, since capitalization does not.
    ''' </summary>
    Private m_DateiName As String
    Private m_bZeichnen As Boolean
    'Pfad von Facade speichern,level down
    Private Pfad As String
    Private chkProjekt As Boolean
    Private chkExtern As Boolean
    ''' <summary>
    ''' DBStack is Nothing until an ArrayList is created for it; an ArrayList stores items as
    ''' Object, so under Option Strict Off members of a retrieved item are resolved at run time.
    ''' </summary>
    Private DBStack As ArrayList
    'negativ und positiv Listen
    'Eckpunkteliste
    'Usercall - nicht von Dormerio Host aufgerufen
    Private UserCall As Boolean
    ' NOI ********************************************************************************************************
    Private xmlVersionNOI, XmlKopfNOI, XmlKopfVB As String
    Private ExpXML As Boolean
    Private ImpXML As Boolean
    'Variable für die Vorlagen
    Private strVorlE_GL, strVorlE_PA As String
    ''' <summary>
    ''' The strVorl fields start as Nothing; calling a String method on one before it is assigned
    ''' throws NullReferenceException, whereas Visual Basic functions such as Len treat Nothing as
    ''' length zero.
    ''' </summary>
    Private strVorlF_GL As String
    Private strVorlH_PR, strVorlH_DS, strVorlH_FU, strVorlH_ZA, strVorlH_FB As String
    Private strVorlV_PR, strVorlV_FU, strVorlV_DS, strVorlV_ZL, strVorlV_ZR As String
    Private strVorlE_FR, strVorlE_FL, strVorlE_FK, strVorlE_FS, strVorlE_TL, strVorlE_TR, strVorlE_T2, strVorlE_X As String
    ''' <summary>
    ''' Each min/max pair starts at 0 and 0, so a range check made before the pair is assigned
    ''' accepts only 0: with HPRmin and HPRmax both 0, a value of 5 fails 5 &lt;= HPRmax.
    ''' </summary>
    Private HPRmin, HPRmax As Double
    Private VPRmax, VPRmin As Double
    Private EGLmin, EGLmax As Double
    Private strEGLverh As String
    Private EGLverh As Double
    Private Tminx, Tminy As Double
    Private Tmaxx, Tmaxy As Double
    Private Fmin, Fmaxx, Fmaxy As Double
    ''' <summary>
    ''' A Graphics object holds an unmanaged GDI+ handle that Dispose releases; one obtained from
    ''' CreateGraphics draws only until the next repaint of its control.
    ''' </summary>
    Private oGrafik As Graphics
    ''' <summary>
    ''' oWerkzeug is typed Object, so under Option Strict Off every member call on it is bound at
    ''' run time; a misspelled or absent member still compiles but raises MissingMemberException
    ''' when reached.
    ''' </summary>
    Private oWerkzeug As Object
    ''' <summary>
    ''' Single holds about seven significant digits; widening one into a Double keeps its binary
    ''' value, so 0.1F becomes 0.100000001490116 rather than 0.1, which matters when comparing
    ''' against the Double fields.
    ''' </summary>
    Private sngX, sngY As Single

    'Strings für Progress Balken
    Private strProgressTextFertig As String
    ''' <summary>
    ''' Progress texts start as Nothing; assigning Nothing to a control's Text shows it empty, so an
    ''' unassigned string appears blank instead of failing.
    ''' </summary>
    Private strProgressTextDragDrop As String
    Private strProgressTextVerschmelzePunkte As String
    Private strProgressTextSortiereFelder As String
    Private strProgressTextAktualisierungSpaltenIndex As String
    Private strProgressTextAktualisierungZeilenIndex As String
    Private strProgressTextEntferneNullFelder As String
    Private strProgressTextErzeugeFelder As String
    Private strProgressTextErzeugeH_Elemente As String
    Private strProgressTextErzeugeV_Elemente As String
    Private strProgressTextOptimiereH_Elemente As String
    Private strProgressTextOptimiereV_Elemente As String
    Private strProgressTextUnterteileH_Elemente As String
    Private strProgressTextUnterteileV_Elemente As String
    Private strProgressTextZeichneFelder As String
    Private strProgressTextZeichneH_Elemente As String
    Private strProgressTextZeichneV_Elemente As String
    Private strProgressTextbereinigenRaender As String
    Private strProgressTextAktStatistik As String
    Private strProgressTextAkttext As String

    'Messages zur Statusbar
    Private strGroesseH As String
    Private strGroesseV As String
    Private strTeilungH As String
    Private strTeilungV As String
    Private strVerbindung As String
    Private strFassadenTyp As String
    Private strElementTyp As String
    Private strElementRand As String
    Private strNichts As String
    Private strgeaendert As String


    Private strTxtListBoxFassade As String
    Private strTxtListBoxZeile As String
    Private strTxtListBoxSpalte As String
    Private strTxtListBoxFeld As String
    Private strTxtListBoxPositionV As String
    Private strTxtListBoxPositionH As String
    Private strTxtListBoxGroesseV As String
    Private strTxtListBoxGroesseH As String
    Private strTxtListBoxTeilungV As String
    Private strTxtListBoxTeilungH As String
    Private strTxtListBoxElementTyp As String
    Private strTxtListBoxVElement As String
    Private strTxtListBoxHElement As String
    Private strTxtListBoxLaenge As String
    Private strTxtListBoxAnzahl As String
    Private strTxtListBoxFlaeche As String

    Private strLabelNoPreview As String
    Private strLabelNodescription As String
    Private strLabelFacadeType As String
    Private strlink, strLinkShop As String
    'messages
    Private strMsgBoxInvMatrixNothing As String
    Private strMsgBoxUnableToInvMatrix As String
    Private strMsgBoxError As String
    Private strMsgBoxUnknownElements1 As String
    Private strMsgBoxUnknownElements2 As String
    Private strMsgBoxNoFacade As String
    Private strMsgBoxBasicEdgeHorizontal As String
    Private strMsgBoxVorlageohneFGL As String
    Private strMsgBoxDormerioNotInstalled As String
    Private strMsgBoxHelpnotExists As String
    Private strMsgBoxPointsEqual As String
    Private strMsgBoxNoLicense As String
    Private strMsgBoxHinweisSumme As String
    Private strMsgBoxHinweisSumme1 As String
    Private strMsgBoxHinweis As String
    Private strMsgBoxNoPanels As String
    Private strMsgBoxSave As String
    Private strMsgBoxNoMacro As String
    Private strMsgBoxnotinFacade As String
    Private strMsgBoxIsolatedPanelsIgnored As String
    Private strMsgBoxNoTemplate As String
    Private strMsgBoxDeleteFacade As String
    Private strMsgBoxPlanModus As String
    Private strMsgPunkt1 As String
    Private strMsgPunkt2 As String
    Private strMsgPunkt3 As String
    'Variablen übernommen aus User Differential
    Private strInsertPoint As String    'InsertPoint wird ausgelesen und in der Lage nach acFacade gesetzt
    ''' <summary>
    ''' Held as strings, these convert to numbers under Option Strict Off with the current culture,
    ''' just as strEGroesseV does.
    ''' </summary>
    Private strRotationH As String      'Rotation um Z-Achse, ausgelesen aus letztem aktuellen Userdiff -> acFacade
    Private strRotationV As String      'Rotation um Y-Achse, "
    Private strFacadeModeler As String

    Private language As String
    Private LCID As Integer     'wird bestimmt in Sub New
    'Pfade für Produktressourcen
    Private PRJFolder As String
    Private ETCFolder As String
    ''' <summary>
    ''' The 27 RESX fields are separate Strings named by suffix, not an array, so code has to name
    ''' each one individually, and each is Nothing until assigned.
    ''' </summary>
    Private RESXeng As String
    Private RESXita As String
    Private RESXfra As String
    Private RESXspa As String
    Private RESXhol As String
    Private RESXung As String
    Private RESXtch As String
    Private RESXslk As String
    Private RESXrus As String
    Private RESXrum As String
    Private RESXpol As String
    Private RESXdan As String
    Private RESXtrk As String
    Private RESXbul As String
    Private RESXhrv As String
    Private RESXgrc As String
    Private RESXser As String
    Private RESXmak As String
    Private RESXprt As String
    Private RESXltu As String
    Private RESXlva As String
    Private RESXest As String
    Private RESXukr As String
    Private RESXsvn As String
    Private RESXswe As String
    Private RESXfin As String
    Private RESXnor As String
    Private writeResources As Boolean 'zur Steuerung, ob die Resources neu generiert werden müssen --> immer falls Resource Datei gelöscht wird
#End Region

End Class

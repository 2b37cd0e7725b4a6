' Builds a print-certificate form on top of frmBase: the constructor fills the layout combo box
' from reportLayoutServices and warns about invalid or missing layouts. The GetCertificate* and
' signature overrides hand the selected carrier item's Result to reportServices together with the
' form's session. GetCertificateVariables must run before InitializeVariables, because
' InitializeVariables deep-copies the fetched variablesArray into deafultVariablesArray.
' InitializeVariables also sets report engine options, defines the dummy variables and fields, and
' enables the print, preview and design buttons. The report service cache is cleared both when the
' form is built and when it is disposed.
Imports System.Globalization
Imports System.IO
Imports combit.ListLabel20
Imports FenlaTec.List
Imports ValleRo.RenleRo
Imports ValleRo.BxData
Imports ValleRo
Imports ValtaRa

Partial Public Class frmPrintCert
    Inherits frmBase

    ''' <summary>
    ''' Replaced as a whole by each GetCertificateVariables call, then deep-copied by
    ''' InitializeVariables into deafultVariablesArray.
    ''' </summary>
    Private variablesArray() As RecordObj
    Private dummyResultArray() As RecordObj = Nothing
    Private _en As System.Collections.IEnumerator
    ''' <summary>
    ''' The two argument sets differ only in their second constructor argument; InitializeVariables
    ''' passes the dummy set to LL_DefineVariables and LL_DefineFields.
    ''' </summary>
    Private _defineDummyElements As New DefineElementsEventArgs(0, True, 0, False, False)
    Private _defineElements As New DefineElementsEventArgs(0, False, 0, False, False)
    Private _graphPropertiesAlreadySet As Boolean = False


    ''' <summary>
    ''' Kept from the constructor and passed on to reportServices.GetCertificateVariables; it is not
    ''' sent to the form's base class.
    ''' </summary>
    Private _userId As String
    Private _colorIndex As Integer

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox

    Private _bOnePage As Boolean
    Private _bSecondRepeat As Boolean = False
    Private _bShowExpandedUncertaintyInGraph As Boolean = False
    ''' <summary>
    ''' Starts at 2.0 unless SetErrorGraphScaling replaces it.
    ''' </summary>
    Private _dErrorGraphScaling As Double = 2.0
    ''' <summary>
    ''' Empty until SetUncertaintyDecimals stores a value; it is kept as text, not as a number.
    ''' </summary>
    Private _sUncertaintyDecimals As String = ""

    Private _showUTCOffset As Boolean
    ''' <summary>
    ''' Read once when the form instance is created, so a later change to
    ''' Value.UseAwayFromZeroRounding does not reach an already open form.
    ''' </summary>
    Private _bRoundAwayFromZero As Boolean = Value.UseAwayFromZeroRounding

    ''' <summary>
    ''' A text object in the report engine's layout syntax that prints the words LIMITED DEMO in
    ''' 72-point grey Arial at a fixed position; each line ends with vbCrLf, so the text parses line
    ''' by line.
    ''' </summary>
    Private limitedDemo As String = "[Object]" & vbCrLf &
        " ObjectID=1" & vbCrLf &
        " ObjectName=Text" & vbCrLf &
        " Locked=FALSE" & vbCrLf &
        " LinkID=13" & vbCrLf &
        " LinkToID=0" & vbCrLf &
        " LinkMode=32" & vbCrLf &
        " LinkTest=-22792" & vbCrLf &
        " LayerID=0" & vbCrLf &
        " GroupID=0" & vbCrLf &
        " Identifier=" & vbCrLf &
        " Condition=True" & vbCrLf &
        " UserLocked=False" & vbCrLf &
        " WrapBefore=False" & vbCrLf &
        " Position/Left=7000" & vbCrLf &
        " Position/Top=25000" & vbCrLf &
        " Position/Width=197000" & vbCrLf &
        " Position/Height=32000" & vbCrLf &
        " Direction=0" & vbCrLf &
        " bFill=False" & vbCrLf &
        " BkColor=RGB(0,0,0)" & vbCrLf &
        " Frame/Layout=0" & vbCrLf &
        " Frame/Left/Line=False" & vbCrLf &
        " Frame/Top/Line=False" & vbCrLf &
        " Frame/Right/Line=False" & vbCrLf &
        " Frame/Bottom/Line=False" & vbCrLf &
        " bPageWrap=False" & vbCrLf &
        " bBottomAligned=False" & vbCrLf &
        " [@Lines]" & vbCrLf &
        "  {" & vbCrLf &
        "   [Lines]" & vbCrLf &
        "   {" & vbCrLf &
        "    [Line]" & vbCrLf &
        "    {" & vbCrLf &
        "     [Font]" & vbCrLf &
        "      {" & vbCrLf &
        "       Default=False" & vbCrLf &
        "       FaceName=""Arial""" & vbCrLf &
        "       GdiCharSet=0" & vbCrLf &
        "       Size=72" & vbCrLf &
        "       Width=0" & vbCrLf &
        "       Bold=False" & vbCrLf &
        "       Italic=False" & vbCrLf &
        "       Underline=False" & vbCrLf &
        "       Strikeout=False" & vbCrLf &
        "       Color=RGB(192,192,192)" & vbCrLf &
        "       PitchAndFamily=34" & vbCrLf &
        "       OutPrecision=3" & vbCrLf &
        "      }" & vbCrLf &
        "     Align=0" & vbCrLf &
        "     Adjusted=False" & vbCrLf &
        "     Uneraseable=False" & vbCrLf &
        "     LineWrap=1" & vbCrLf &
        "     PageWrapAllowed=True" & vbCrLf &
        "     SpaceOptimization=True" & vbCrLf &
        "     Spacing.Paragraph=0" & vbCrLf &
        "     Spacing.Line=0" & vbCrLf &
        "     OutputFormatter=" & vbCrLf &
        "     Text=""LIMITED DEMO""" & vbCrLf &
        "     Tab=0" & vbCrLf &
        "     TabAlign=0" & vbCrLf &
        "    }" & vbCrLf &
        "  }" & vbCrLf &
        " }" & vbCrLf

    ''' <summary>
    ''' Backing field for the deafultVariablesArray property.
    ''' </summary>
    Private _deafultVariablesArray() As RecordObj
    Private _InputUnit As String
    Private _OutputUnit As String
    Private _Input0 As Double
    Private _Input100 As Double
    Private _Output0 As Double
    Private _Output100 As Double
    Private _SetPoint As Double
    Private _ResetPoint As Double
    Private _RelationShip As ValtaRa.Constants.TrFunTypes
    Private _ConstantErrorLimit As Double
    Private _RelativeErrorLimit As Double
    Private _CLB_ConstantErrorLimit As Double
    Private _CLB_RelativeErrorLimit As Double
    Private _AdjustIf As Double
    Private _AdjustTo As Double
    Private _DoNotAdjustIf As Double
    Private _EventClassCode As Integer
    Private _CalReferenceSideOut As Integer
    Private _SwitchState As Integer
    Private _CurrentInputUnit As String
    Private _CurrentOutputUnit As String
    Private _CurrentReferenceSideOut As Integer
    ''' <summary>
    ''' Ten numbered scale error ranges; the reject-if values below pair each numbered Double with
    ''' an Integer resolution of the same number.
    ''' </summary>
    Private _ScaleErrorRange1 As Double
    Private _ScaleErrorRange2 As Double
    Private _ScaleErrorRange3 As Double
    Private _ScaleErrorRange4 As Double
    Private _ScaleErrorRange5 As Double
    Private _ScaleErrorRange6 As Double
    Private _ScaleErrorRange7 As Double
    Private _ScaleErrorRange8 As Double
    Private _ScaleErrorRange9 As Double
    Private _ScaleErrorRange10 As Double
    Private _ScaleRejectIfError1 As Double
    Private _ScaleRejectIfErrorResolution1 As Integer
    Private _ScaleRejectIfError2 As Double
    Private _ScaleRejectIfErrorResolution2 As Integer
    Private _ScaleRejectIfError3 As Double
    Private _ScaleRejectIfErrorResolution3 As Integer
    Private _ScaleRejectIfError4 As Double
    Private _ScaleRejectIfErrorResolution4 As Integer
    Private _ScaleRejectIfError5 As Double
    Private _ScaleRejectIfErrorResolution5 As Integer
    Private _ScaleRejectIfError6 As Double
    Private _ScaleRejectIfErrorResolution6 As Integer
    Private _ScaleRejectIfError7 As Double
    Private _ScaleRejectIfErrorResolution7 As Integer
    Private _ScaleRejectIfError8 As Double
    Private _ScaleRejectIfErrorResolution8 As Integer
    Private _ScaleRejectIfError9 As Double
    Private _ScaleRejectIfErrorResolution9 As Integer
    Private _ScaleRejectIfError10 As Double
    Private _ScaleRejectIfErrorResolution10 As Integer
    Private _ScaleServiceError As Boolean
    Private _ScaleUSP41Repeatability As Boolean = False
    Private _ScaleDivisions As Integer
    ''' <summary>
    ''' Four numbered slots each for verification division, actual division and division range.
    ''' </summary>
    Private _VerificationScaleDivision1 As Double
    Private _VerificationScaleDivision2 As Double
    Private _VerificationScaleDivision3 As Double
    Private _VerificationScaleDivision4 As Double
    Private _ActualScaleDivision1 As Double
    Private _ActualScaleDivision2 As Double
    Private _ActualScaleDivision3 As Double
    Private _ActualScaleDivision4 As Double
    Private _ScaleDivision1Range As Double
    Private _ScaleDivision2Range As Double
    Private _ScaleDivision3Range As Double
    Private _ScaleDivision4Range As Double
    Private _NumberOfTestPoints As Integer
    Private _RepeatType As ValtaRa.Constants.RepeatTypes
    Private _ExportVariable1 As String
    Private _ExportVariable2 As String
    ''' <summary>
    ''' Most code names come in CUR_ and CLB_ pairs, and many also split into IN_ and OUT_ forms;
    ''' all of them are strings and start as Nothing.
    ''' </summary>
    Private _CLB_ERRORRESOLUTIONCODE As String
    Private _CLB_ERRORTYPECODE As String
    Private _CUR_ERRORTYPECODE As String
    Private _IN_DIOMCODE As String
    Private _OUT_DIOMCODE As String
    Private _IN_CATEGORYCODE As String
    Private _OUT_CATEGORYCODE As String
    Private _IN_QUANTITYCODE As String
    Private _OUT_QUANTITYCODE As String
    Private _IN_PTYPECODE As String
    Private _OUT_PTYPECODE As String
    Private _IN_WIRECOUNTCODE As String
    Private _OUT_WIRECOUNTCODE As String
    Private _IN_RJMODECODE As String
    Private _OUT_RJMODECODE As String
    Private _IN_WAVEFORMCODE As String
    Private _OUT_WAVEFORMCODE As String
    Private _IN_EXTWIRECOUNTCODE As String
    Private _OUT_EXTWIRECOUNTCODE As String
    Private _IN_CONTACTTYPECODE As String
    Private _OUT_CONTACTTYPECODE As String
    Private _CLB_IN_DIOMCODE As String
    Private _CLB_OUT_DIOMCODE As String
    Private _CLB_IN_CATEGORYCODE As String
    Private _CLB_OUT_CATEGORYCODE As String
    Private _CLB_IN_QUANTITYCODE As String
    Private _CLB_OUT_QUANTITYCODE As String
    Private _CLB_IN_PTYPECODE As String
    Private _CLB_OUT_PTYPECODE As String
    Private _CLB_IN_WIRECOUNTCODE As String
    Private _CLB_OUT_WIRECOUNTCODE As String
    Private _CLB_IN_RJMODECODE As String
    Private _CLB_OUT_RJMODECODE As String
    Private _CLB_IN_WAVEFORMCODE As String
    Private _CLB_OUT_WAVEFORMCODE As String
    Private _CLB_IN_EXTWIRECOUNTCODE As String
    Private _CLB_OUT_EXTWIRECOUNTCODE As String
    Private _CLB_IN_CONTACTTYPECODE As String
    Private _CLB_OUT_CONTACTTYPECODE As String
    Private _CUR_INTERVALUNITCODE As String
    Private _CLB_INTERVALUNITCODE As String
    Private _CUR_ACCEPTANCECODE As String
    Private _CLB_ACCEPTANCECODE As String
    Private _CUR_LOOPSUPPLYCODE As String
    Private _CLB_LOOPSUPPLYCODE As String
    Private _CUR_INPUTLOOPSUPPLYCODE As String
    Private _CLB_INPUTLOOPSUPPLYCODE As String
    Private _CUR_REFERENCESIDECODE As String
    Private _CLB_REFERENCESIDECODE As String
    Private _CUR_STARTDATEMODECODE As String
    Private _CLB_STARTDATEMODECODE As String
    Private _CUR_INTERVALMODECODE As String
    Private _CLB_INTERVALMODECODE As String
    Private _CUR_SWSETERRDIRCODE As String
    Private _CLB_SWSETERRDIRCODE As String
    Private _CUR_SWRESETERRDIRCODE As String
    Private _CLB_SWRESETERRDIRCODE As String
    Private _CUR_DELAYUNITCODE As String
    Private _CLB_DELAYUNITCODE As String
    Private _CUR_SCALEECCENTRICITYUNCERTAINTYCODE As String
    Private _CLB_SCALEECCENTRICITYUNCERTAINTYCODE As String
    Private _CUR_SCALEACCURACYCLASSCODE As String
    Private _CLB_SCALEACCURACYCLASSCODE As String
    Private _CUR_SCALEMASSCODE As String
    Private _CLB_SCALEMASSCODE As String
    Private _CUR_SWFINALRAMPDELAYUNITCODE As String
    Private _CLB_SWFINALRAMPDELAYUNITCODE As String
    Private _CUR_SWPRESCANPOINTDELAYUNITCODE As String
    Private _CLB_SWPRESCANPOINTDELAYUNITCODE As String
    Private _CUR_SWTRAVELTIMEUNITCODE As String
    Private _CLB_SWTRAVELTIMEUNITCODE As String
    Private _CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE As String
    Private _CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE As String
    Private _CUR_IN_TEMPERATURESCALECODE As String
    Private _CLB_IN_TEMPERATURESCALECODE As String
    Private _CUR_OUT_TEMPERATURESCALECODE As String
    Private _CLB_OUT_TEMPERATURESCALECODE As String
    Private _CUR_REPEATABILITYFORMULACODE As String
    Private _CLB_REPEATABILITYFORMULACODE As String
    Private _CUR_TRANSFUNCCODE As String
    Private _CLB_TRANSFUNCTIONCODE As String
    ''' <summary>
    ''' These resolution settings start at 5 or 2 rather than 0, so they have a usable value before
    ''' anything assigns them.
    ''' </summary>
    Private _CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL As Integer = 5
    Private _CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL As Integer = 5
    Private _CUR_SCAREPACCURACYLIMITRESOL As Integer = 2
    ''' <summary>
    ''' Unassigned DateTime fields hold DateTime.MinValue.
    ''' </summary>
    Private _CUR_POS_STATUSUTCTIME As DateTime
    Private _CUR_DEV_STATUSUTCTIME As DateTime
    Private _CLB_SCAREPACCURACYLIMITRESOL As Integer = 2
    Private _CLB_SCATHEORETICALMINWEIGHTRESOL As Integer = 5
    Private _CLB_SCACALCULATEDMINWEIGHTRESOL As Integer = 5
    Private _CLB_ADDITIONALERRORSTATUSCODE As String
    Private _CLB_UTCTIME As DateTime
    Private _CLB_SIGNUTCTIME As DateTime
    Private _CLB_SAVEUTCTIME As DateTime
    Private _CLB_LOCKEDUTCTIME As DateTime
    Private _CLB_SHOWDATEONLY As Boolean
    ''' <summary>
    ''' These two start as empty strings, while _ExportVariable1 and _ExportVariable2 start as
    ''' Nothing.
    ''' </summary>
    Private EXPORTVAR1 As String = ""
    Private EXPORTVAR2 As String = ""

    ''' <summary>
    ''' Sets the wait cursor, builds the controls, hides the history, repeat, result and average
    ''' options, and loads the certificate layout list. The cursor goes back to default on every
    ''' path, including after a caught exception.
    ''' </summary>
    Public Sub New(ByVal userID As String, ByVal session As IDataConnection, ByVal reportServices As ValleRo.IReportServices, ByVal reportLayoutServices As ValleRo.IReportLayoutServices, ByVal closedEventHandler As EventHandler, ByVal design As Boolean, ByVal showUTCOffset As Boolean)
        ' The base form gets every argument except userID, which only this class keeps.
        MyBase.New(session, reportServices, reportLayoutServices, closedEventHandler, design, showUTCOffset)

        'Changes the cursor in the form
        Me.Cursor = Cursors.WaitCursor
        'Layout Services
        Me.reportLayoutServices = reportLayoutServices

        _userId = userID
        _showUTCOffset = showUTCOffset

        variablesArray = Nothing

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()


        ' Stays disabled until InitializeVariables turns it on, so design can't start before
        ' variables and fields are defined.
        butDesign.Enabled = False
        ' Starts with an empty report cache; Dispose clears it again when the form closes.
        reportServices.ClearCache()
        chkPrintHistory.Visible = False
        chkRepeats.Visible = False
        chkResults.Visible = False
        chkAVGOnly.Visible = False                                          'SW2649 hide for calibration certificate

        Try
            ' Clears the stored invalid names before the list is fetched, so the check below
            ' reports only names rejected by this load.
            reportLayoutServices.ClearInvalidLayoutNames()
            CboLayout.Items.AddRange(reportLayoutServices.GetCertificateList())
            ' VB string comparison treats Nothing as equal to "", so a Nothing result also skips
            ' the warning.
            If reportLayoutServices.GetInvalidLayoutNames <> "" Then
                Dim sList As String
                Dim sMessage As String
                ' The invalid names go in as the third argument of GetDialogText, with two
                ' newlines before them and one after.
                sList = Environment.NewLine & Environment.NewLine & reportLayoutServices.GetInvalidLayoutNames & Environment.NewLine
                sMessage = TalbedexLang.LangMan.GetDialogText("list_population_error", _
                                                  "The Layout name(s): %1" & _
                                                  "The Layout name(s) contains invalid characters and will not be displayed. Please, contact Vellelia Help Desk (support@helpdesk.example).", _
                                                  sList)
                ' This is only a warning; loading carries on, and the valid layouts are already in
                ' the combo box.
                MessageBox.Show(sMessage, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


            ' Selecting index 0 picks the first layout that GetCertificateList returned.
            If CboLayout.Items.Count > 0 Then
                CboLayout.SelectedIndex = 0
            Else
                ' In design mode an empty layout list is accepted without a message.
                If Not design Then
                    Me.Cursor = Cursors.Default
                    Dim sHeading As String = TalbedexLang.LangMan.GetuniversalText("Report_layout_missing_header", "Report Layouts missing")
                    Dim sMessage As String = TalbedexLang.LangMan.GetDialogText("Report_layout_missing", "There are no report layouts available for this report type in this database. Import them from the ELVILIX installation source by using menu commands: File, Import, Document Layouts...")
                    MessageBox.Show(sMessage, sHeading, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            ' Resets the cursor before the modal box appears; the full exception text is shown,
            ' and it is not rethrown.
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.ToString(), TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        'Changes the cursor in the form
        Me.Cursor = Cursors.Default
    End Sub

    'NB. this documentation is for VS 2003 (not .net)
    '
    'Prevents compiler error "CS1502: The best overloaded method match for
    '   'System.Windows.Forms.Control.Dispose(bool)' has some invalid arguments"
    'from being generated when conversion wizard having introduced a call to
    'MyBase.Dispose(disposing) inside Dispose(disposing)
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed cleanup and the cache clear run only on an explicit Dispose (disposing True),
        ' not from the finalizer path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            Me.reportServices.ClearCache()
        End If
        ' The base form is always disposed last, whichever branch ran.
        MyBase.Dispose(disposing)


    End Sub

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer.
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintCert))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(87, 164)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(21, 21)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(114, 164)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(21, 21)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 15
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(141, 164)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(21, 21)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 16
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(168, 164)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(21, 21)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 17
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Visible = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(195, 164)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(21, 21)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 18
        Me.PictureBox5.TabStop = False
        Me.PictureBox5.Visible = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(222, 164)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(21, 21)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 19
        Me.PictureBox6.TabStop = False
        Me.PictureBox6.Visible = False
        '
        'frmPrintCert
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "frmPrintCert"
        Me.sTextId = "frmBase"
        Me.Text = "Print Certificate"
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.BxObjectListView1, 0)
        Me.Controls.SetChildIndex(Me.PictureBox2, 0)
        Me.Controls.SetChildIndex(Me.PictureBox3, 0)
        Me.Controls.SetChildIndex(Me.PictureBox4, 0)
        Me.Controls.SetChildIndex(Me.PictureBox5, 0)
        Me.Controls.SetChildIndex(Me.PictureBox6, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    ''' <summary>
    ''' Stores the caller's value unchanged; nothing here checks its format.
    ''' </summary>
    Public Sub SetUncertaintyDecimals(ByVal uncertaintyDecimals As String)
        _sUncertaintyDecimals = uncertaintyDecimals
    End Sub

    ''' <summary>
    ''' Replaces the flag, which starts as False.
    ''' </summary>
    Public Sub SetShowExpandedUncertaintyInGraph(ByVal ShowExpandedUncertainty As Boolean)
        _bShowExpandedUncertaintyInGraph = ShowExpandedUncertainty
    End Sub

    ''' <summary>
    ''' Accepts any Double, including zero or negative values, without checking.
    ''' </summary>
    Public Sub SetErrorGraphScaling(ByVal ErrorGraphScaling As Double)
        _dErrorGraphScaling = ErrorGraphScaling
    End Sub

    ''' <summary>
    ''' RenleRo must hold a Result. DirectCast does not convert, so any other type throws
    ''' InvalidCastException instead of returning Nothing.
    ''' </summary>
    Public Overrides Function GetCertificateResults(ByVal carrierItem As CarrierItem) As RecordObj()
        Return reportServices.GetCertificateResults(_session, DirectCast(carrierItem.RenleRo, Result))
    End Function

    ''' <summary>
    ''' Like the other overrides below, this forwards to reportServices with the form's _session,
    ''' and the same Result cast rule applies.
    ''' </summary>
    Public Overrides Function GetDummyCertificateResults(ByVal carrierItem As CarrierItem) As RecordObj()
        Return reportServices.GetDummyCertificateResults(_session, DirectCast(carrierItem.RenleRo, Result))
    End Function

    Public Overrides Function GetCertificateRegularGraphData(ByVal carrierItem As CarrierItem) As RecordObj()
        Return reportServices.GetCertificateRegularGraphData(_session, DirectCast(carrierItem.RenleRo, Result))
    End Function

    ''' <summary>
    ''' Fetches the variables for the carrier item's Result, passing _userId and the dummy flag. Run
    ''' this before InitializeVariables so the deep copy there holds this item's variables.
    ''' </summary>
    Public Overrides Sub GetCertificateVariables(ByVal carrierItem As CarrierItem, ByVal dummy As Boolean)
        ' If the cast on the next line throws, variablesArray has already been cleared here and
        ' stays Nothing.
        If variablesArray IsNot Nothing Then
            variablesArray = Nothing
        End If
        ' The returned array is stored as given, without a copy; deafultVariablesArray gets its
        ' copy only in InitializeVariables.
        variablesArray = reportServices.GetCertificateVariables(_userId, _session, DirectCast(carrierItem.RenleRo, Result), dummy)
    End Sub

    ''' <summary>
    ''' Unlike the certificate calls, this one takes an event code instead of a carrier item, so no
    ''' Result cast is involved.
    ''' </summary>
    Public Overrides Function GetSignatures(ByVal eventcode As Integer, ByVal dummy As Boolean) As RecordObj()
        Return reportServices.GetSignatures(Me._session, eventcode, dummy)
    End Function

    Public Overrides Function GetEventClass(ByVal eventcode As Integer) As Integer
        Return reportServices.GetEventClass(Me._session, eventcode)
    End Function

    ''' <summary>
    ''' Sets report engine options, defines the dummy variables and fields, then takes a deep copy
    ''' of variablesArray as the default set. It enables print and preview only when the list holds
    ''' items, and it always re-enables the design button disabled by the constructor.
    ''' </summary>
    Private Sub InitializeVariables()

        ' The numeric option codes are cast to LlOption because they are passed as raw numbers
        ' rather than named members.
        LL.Core.LlSetOption(CType(19, LlOption), 0)

        'Set language. localization
        LL.Core.LlSetOption(CType(65, LlOption), System.Globalization.CultureInfo.CurrentCulture.LCID)
        LL.Core.LlSetOption(CType(47, LlOption), 1)

        ' Variables are defined before fields, each with the dummy argument set rather than
        ' _defineElements.
        LL_DefineVariables(LL, _defineDummyElements)
        LL_DefineFields(LL, _defineDummyElements)

        ' DeepCopy means later changes to variablesArray or its records do not alter the saved
        ' defaults; the result must be cast back to RecordObj() because the copy comes back
        ' untyped.
        deafultVariablesArray = DirectCast(ObjCloner.DeepCopy(variablesArray), RecordObj())

        ' With an empty list, print and preview keep whatever enabled state they already had.
        If BxObjectListView1.Items.Count > 0 Then
            ' The permission is asked for separately for print and for preview, so both follow the
            ' same check.
            butPrint.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()
            butPreview.Enabled = reportLayoutServices.IsCertificatePrintingAllowed()
        End If

        ' Design is enabled whatever the item count or print permission.
        butDesign.Enabled = True

    End Sub

    ''' <summary>
    ''' Returns the copy made in InitializeVariables; the setter stores the given array directly,
    ''' without copying.
    ''' </summary>
    Public Property deafultVariablesArray() As RecordObj()
        Get
            Return _deafultVariablesArray
        End Get
        Set(ByVal value As RecordObj())
            _deafultVariablesArray = value
        End Set
    End Property

End Class

Partial Class EnhancedBlocks
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabBlock0 = New System.Windows.Forms.TabPage
        Me.txtOutput01 = New System.Windows.Forms.TextBox
        Me.txtInput01 = New System.Windows.Forms.TextBox
        Me.txtTimer0 = New System.Windows.Forms.TextBox
        Me.txtFlags0 = New System.Windows.Forms.TextBox
        Me.txtOutData0 = New System.Windows.Forms.TextBox
        Me.txtOutput00 = New System.Windows.Forms.TextBox
        Me.txtDelay0 = New System.Windows.Forms.TextBox
        Me.txtQualPattern0 = New System.Windows.Forms.TextBox
        Me.txtQualMask0 = New System.Windows.Forms.TextBox
        Me.txtClearPattern0 = New System.Windows.Forms.TextBox
        Me.txtClearMask0 = New System.Windows.Forms.TextBox
        Me.txtSetPattern0 = New System.Windows.Forms.TextBox
        Me.txtSetMask0 = New System.Windows.Forms.TextBox
        Me.txtInput00 = New System.Windows.Forms.TextBox
        Me.grpFlags0 = New System.Windows.Forms.GroupBox
        Me.chkFlags07 = New System.Windows.Forms.CheckBox
        Me.chkFlags06 = New System.Windows.Forms.CheckBox
        Me.chkFlags05 = New System.Windows.Forms.CheckBox
        Me.chkFlags04 = New System.Windows.Forms.CheckBox
        Me.chkFlags03 = New System.Windows.Forms.CheckBox
        Me.chkFlags02 = New System.Windows.Forms.CheckBox
        Me.chkFlags01 = New System.Windows.Forms.CheckBox
        Me.chkFlags00 = New System.Windows.Forms.CheckBox
        Me.grpOutputData0 = New System.Windows.Forms.GroupBox
        Me.chkOutput07 = New System.Windows.Forms.CheckBox
        Me.chkOutput06 = New System.Windows.Forms.CheckBox
        Me.chkOutput05 = New System.Windows.Forms.CheckBox
        Me.chkOutput04 = New System.Windows.Forms.CheckBox
        Me.chkOutput03 = New System.Windows.Forms.CheckBox
        Me.chkOutput02 = New System.Windows.Forms.CheckBox
        Me.chkOutput01 = New System.Windows.Forms.CheckBox
        Me.chkOutput00 = New System.Windows.Forms.CheckBox
        Me.grpOutput0 = New System.Windows.Forms.GroupBox
        Me.cboOutput03 = New System.Windows.Forms.ComboBox
        Me.cboOutput02 = New System.Windows.Forms.ComboBox
        Me.cboOutput01 = New System.Windows.Forms.ComboBox
        Me.cboOutput00 = New System.Windows.Forms.ComboBox
        Me.grpInput0 = New System.Windows.Forms.GroupBox
        Me.cboInput03 = New System.Windows.Forms.ComboBox
        Me.cboInput02 = New System.Windows.Forms.ComboBox
        Me.cboInput01 = New System.Windows.Forms.ComboBox
        Me.cboInput00 = New System.Windows.Forms.ComboBox
        Me.grpDelayPattern0 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.chkDelay07 = New System.Windows.Forms.CheckBox
        Me.chkDelay06 = New System.Windows.Forms.CheckBox
        Me.chkDelay05 = New System.Windows.Forms.CheckBox
        Me.chkDelay04 = New System.Windows.Forms.CheckBox
        Me.chkDelay03 = New System.Windows.Forms.CheckBox
        Me.chkDelay02 = New System.Windows.Forms.CheckBox
        Me.chkDelay01 = New System.Windows.Forms.CheckBox
        Me.chkDelay00 = New System.Windows.Forms.CheckBox
        Me.grpQualPattern0 = New System.Windows.Forms.GroupBox
        Me.chkQualPattern07 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern06 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern05 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern04 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern03 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern02 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern01 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern00 = New System.Windows.Forms.CheckBox
        Me.grpQualMask0 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkQualMask07 = New System.Windows.Forms.CheckBox
        Me.chkQualMask06 = New System.Windows.Forms.CheckBox
        Me.chkQualMask05 = New System.Windows.Forms.CheckBox
        Me.chkQualMask04 = New System.Windows.Forms.CheckBox
        Me.chkQualMask03 = New System.Windows.Forms.CheckBox
        Me.chkQualMask02 = New System.Windows.Forms.CheckBox
        Me.chkQualMask01 = New System.Windows.Forms.CheckBox
        Me.chkQualMask00 = New System.Windows.Forms.CheckBox
        Me.grpClearPattern0 = New System.Windows.Forms.GroupBox
        Me.chkClearPattern07 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern06 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern05 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern04 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern03 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern02 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern01 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern00 = New System.Windows.Forms.CheckBox
        Me.grpClearMask0 = New System.Windows.Forms.GroupBox
        Me.chkClearMask07 = New System.Windows.Forms.CheckBox
        Me.chkClearMask06 = New System.Windows.Forms.CheckBox
        Me.chkClearMask05 = New System.Windows.Forms.CheckBox
        Me.chkClearMask04 = New System.Windows.Forms.CheckBox
        Me.chkClearMask03 = New System.Windows.Forms.CheckBox
        Me.chkClearMask02 = New System.Windows.Forms.CheckBox
        Me.chkClearMask01 = New System.Windows.Forms.CheckBox
        Me.chkClearMask00 = New System.Windows.Forms.CheckBox
        Me.grpSetPattern0 = New System.Windows.Forms.GroupBox
        Me.chkSetPattern07 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern06 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern05 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern04 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern03 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern02 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern01 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern00 = New System.Windows.Forms.CheckBox
        Me.grpSetMask0 = New System.Windows.Forms.GroupBox
        Me.chkSetMask07 = New System.Windows.Forms.CheckBox
        Me.chkSetMask06 = New System.Windows.Forms.CheckBox
        Me.chkSetMask05 = New System.Windows.Forms.CheckBox
        Me.chkSetMask04 = New System.Windows.Forms.CheckBox
        Me.chkSetMask03 = New System.Windows.Forms.CheckBox
        Me.chkSetMask02 = New System.Windows.Forms.CheckBox
        Me.chkSetMask01 = New System.Windows.Forms.CheckBox
        Me.chkSetMask00 = New System.Windows.Forms.CheckBox
        Me.tabBlock1 = New System.Windows.Forms.TabPage
        Me.txtOutput11 = New System.Windows.Forms.TextBox
        Me.txtInput11 = New System.Windows.Forms.TextBox
        Me.txtTimer1 = New System.Windows.Forms.TextBox
        Me.txtFlags1 = New System.Windows.Forms.TextBox
        Me.txtOutData1 = New System.Windows.Forms.TextBox
        Me.txtOutput10 = New System.Windows.Forms.TextBox
        Me.txtDelay1 = New System.Windows.Forms.TextBox
        Me.txtQualPattern1 = New System.Windows.Forms.TextBox
        Me.txtQualMask1 = New System.Windows.Forms.TextBox
        Me.txtClearPattern1 = New System.Windows.Forms.TextBox
        Me.txtClearMask1 = New System.Windows.Forms.TextBox
        Me.txtSetPattern1 = New System.Windows.Forms.TextBox
        Me.txtSetMask1 = New System.Windows.Forms.TextBox
        Me.txtInput10 = New System.Windows.Forms.TextBox
        Me.grpFlags1 = New System.Windows.Forms.GroupBox
        Me.chkFlags17 = New System.Windows.Forms.CheckBox
        Me.chkFlags16 = New System.Windows.Forms.CheckBox
        Me.chkFlags15 = New System.Windows.Forms.CheckBox
        Me.chkFlags14 = New System.Windows.Forms.CheckBox
        Me.chkFlags13 = New System.Windows.Forms.CheckBox
        Me.chkFlags12 = New System.Windows.Forms.CheckBox
        Me.chkFlags11 = New System.Windows.Forms.CheckBox
        Me.chkFlags10 = New System.Windows.Forms.CheckBox
        Me.grpOutputData1 = New System.Windows.Forms.GroupBox
        Me.chkOutput17 = New System.Windows.Forms.CheckBox
        Me.chkOutput16 = New System.Windows.Forms.CheckBox
        Me.chkOutput15 = New System.Windows.Forms.CheckBox
        Me.chkOutput14 = New System.Windows.Forms.CheckBox
        Me.chkOutput13 = New System.Windows.Forms.CheckBox
        Me.chkOutput12 = New System.Windows.Forms.CheckBox
        Me.chkOutput11 = New System.Windows.Forms.CheckBox
        Me.chkOutput10 = New System.Windows.Forms.CheckBox
        Me.grpOutput1 = New System.Windows.Forms.GroupBox
        Me.cboOutput13 = New System.Windows.Forms.ComboBox
        Me.cboOutput12 = New System.Windows.Forms.ComboBox
        Me.cboOutput11 = New System.Windows.Forms.ComboBox
        Me.cboOutput10 = New System.Windows.Forms.ComboBox
        Me.grpInput1 = New System.Windows.Forms.GroupBox
        Me.cboInput13 = New System.Windows.Forms.ComboBox
        Me.cboInput12 = New System.Windows.Forms.ComboBox
        Me.cboInput11 = New System.Windows.Forms.ComboBox
        Me.cboInput10 = New System.Windows.Forms.ComboBox
        Me.grpDelayPattern1 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.chkDelay17 = New System.Windows.Forms.CheckBox
        Me.chkDelay16 = New System.Windows.Forms.CheckBox
        Me.chkDelay15 = New System.Windows.Forms.CheckBox
        Me.chkDelay14 = New System.Windows.Forms.CheckBox
        Me.chkDelay13 = New System.Windows.Forms.CheckBox
        Me.chkDelay12 = New System.Windows.Forms.CheckBox
        Me.chkDelay11 = New System.Windows.Forms.CheckBox
        Me.chkDelay10 = New System.Windows.Forms.CheckBox
        Me.grpQualPattern1 = New System.Windows.Forms.GroupBox
        Me.chkQualPattern17 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern16 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern15 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern14 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern13 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern12 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern11 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern10 = New System.Windows.Forms.CheckBox
        Me.grpQualMask1 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.chkQualMask17 = New System.Windows.Forms.CheckBox
        Me.chkQualMask16 = New System.Windows.Forms.CheckBox
        Me.chkQualMask15 = New System.Windows.Forms.CheckBox
        Me.chkQualMask14 = New System.Windows.Forms.CheckBox
        Me.chkQualMask13 = New System.Windows.Forms.CheckBox
        Me.chkQualMask12 = New System.Windows.Forms.CheckBox
        Me.chkQualMask11 = New System.Windows.Forms.CheckBox
        Me.chkQualMask10 = New System.Windows.Forms.CheckBox
        Me.grpClearPattern1 = New System.Windows.Forms.GroupBox
        Me.chkClearPattern17 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern16 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern15 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern14 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern13 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern12 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern11 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern10 = New System.Windows.Forms.CheckBox
        Me.grpClearMask1 = New System.Windows.Forms.GroupBox
        Me.chkClearMask17 = New System.Windows.Forms.CheckBox
        Me.chkClearMask16 = New System.Windows.Forms.CheckBox
        Me.chkClearMask15 = New System.Windows.Forms.CheckBox
        Me.chkClearMask14 = New System.Windows.Forms.CheckBox
        Me.chkClearMask13 = New System.Windows.Forms.CheckBox
        Me.chkClearMask12 = New System.Windows.Forms.CheckBox
        Me.chkClearMask11 = New System.Windows.Forms.CheckBox
        Me.chkClearMask10 = New System.Windows.Forms.CheckBox
        Me.grpSetPattern1 = New System.Windows.Forms.GroupBox
        Me.chkSetPattern17 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern16 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern15 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern14 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern13 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern12 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern11 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern10 = New System.Windows.Forms.CheckBox
        Me.grpSetMask1 = New System.Windows.Forms.GroupBox
        Me.chkSetMask17 = New System.Windows.Forms.CheckBox
        Me.chkSetMask16 = New System.Windows.Forms.CheckBox
        Me.chkSetMask15 = New System.Windows.Forms.CheckBox
        Me.chkSetMask14 = New System.Windows.Forms.CheckBox
        Me.chkSetMask13 = New System.Windows.Forms.CheckBox
        Me.chkSetMask12 = New System.Windows.Forms.CheckBox
        Me.chkSetMask11 = New System.Windows.Forms.CheckBox
        Me.chkSetMask10 = New System.Windows.Forms.CheckBox
        Me.tabBlock2 = New System.Windows.Forms.TabPage
        Me.txtOutput21 = New System.Windows.Forms.TextBox
        Me.txtInput21 = New System.Windows.Forms.TextBox
        Me.txtTimer2 = New System.Windows.Forms.TextBox
        Me.txtFlags2 = New System.Windows.Forms.TextBox
        Me.txtOutData2 = New System.Windows.Forms.TextBox
        Me.txtOutput20 = New System.Windows.Forms.TextBox
        Me.txtDelay2 = New System.Windows.Forms.TextBox
        Me.txtQualPattern2 = New System.Windows.Forms.TextBox
        Me.txtQualMask2 = New System.Windows.Forms.TextBox
        Me.txtClearPattern2 = New System.Windows.Forms.TextBox
        Me.txtClearMask2 = New System.Windows.Forms.TextBox
        Me.txtSetPattern2 = New System.Windows.Forms.TextBox
        Me.txtSetMask2 = New System.Windows.Forms.TextBox
        Me.txtInput20 = New System.Windows.Forms.TextBox
        Me.grpFlags2 = New System.Windows.Forms.GroupBox
        Me.chkFlags27 = New System.Windows.Forms.CheckBox
        Me.chkFlags26 = New System.Windows.Forms.CheckBox
        Me.chkFlags25 = New System.Windows.Forms.CheckBox
        Me.chkFlags24 = New System.Windows.Forms.CheckBox
        Me.chkFlags23 = New System.Windows.Forms.CheckBox
        Me.chkFlags22 = New System.Windows.Forms.CheckBox
        Me.chkFlags21 = New System.Windows.Forms.CheckBox
        Me.chkFlags20 = New System.Windows.Forms.CheckBox
        Me.grpOutputData2 = New System.Windows.Forms.GroupBox
        Me.chkOutput27 = New System.Windows.Forms.CheckBox
        Me.chkOutput26 = New System.Windows.Forms.CheckBox
        Me.chkOutput25 = New System.Windows.Forms.CheckBox
        Me.chkOutput24 = New System.Windows.Forms.CheckBox
        Me.chkOutput23 = New System.Windows.Forms.CheckBox
        Me.chkOutput22 = New System.Windows.Forms.CheckBox
        Me.chkOutput21 = New System.Windows.Forms.CheckBox
        Me.chkOutput20 = New System.Windows.Forms.CheckBox
        Me.grpOutput2 = New System.Windows.Forms.GroupBox
        Me.cboOutput23 = New System.Windows.Forms.ComboBox
        Me.cboOutput22 = New System.Windows.Forms.ComboBox
        Me.cboOutput21 = New System.Windows.Forms.ComboBox
        Me.cboOutput20 = New System.Windows.Forms.ComboBox
        Me.grpInput2 = New System.Windows.Forms.GroupBox
        Me.cboInput23 = New System.Windows.Forms.ComboBox
        Me.cboInput22 = New System.Windows.Forms.ComboBox
        Me.cboInput21 = New System.Windows.Forms.ComboBox
        Me.cboInput20 = New System.Windows.Forms.ComboBox
        Me.grpDelayPattern2 = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.chkDelay27 = New System.Windows.Forms.CheckBox
        Me.chkDelay26 = New System.Windows.Forms.CheckBox
        Me.chkDelay25 = New System.Windows.Forms.CheckBox
        Me.chkDelay24 = New System.Windows.Forms.CheckBox
        Me.chkDelay23 = New System.Windows.Forms.CheckBox
        Me.chkDelay22 = New System.Windows.Forms.CheckBox
        Me.chkDelay21 = New System.Windows.Forms.CheckBox
        Me.chkDelay20 = New System.Windows.Forms.CheckBox
        Me.grpQualPattern2 = New System.Windows.Forms.GroupBox
        Me.chkQualPattern27 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern26 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern25 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern24 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern23 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern22 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern21 = New System.Windows.Forms.CheckBox
        Me.chkQualPattern20 = New System.Windows.Forms.CheckBox
        Me.grpQualMask2 = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.chkQualMask27 = New System.Windows.Forms.CheckBox
        Me.chkQualMask26 = New System.Windows.Forms.CheckBox
        Me.chkQualMask25 = New System.Windows.Forms.CheckBox
        Me.chkQualMask24 = New System.Windows.Forms.CheckBox
        Me.chkQualMask23 = New System.Windows.Forms.CheckBox
        Me.chkQualMask22 = New System.Windows.Forms.CheckBox
        Me.chkQualMask21 = New System.Windows.Forms.CheckBox
        Me.chkQualMask20 = New System.Windows.Forms.CheckBox
        Me.grpClearPattern2 = New System.Windows.Forms.GroupBox
        Me.chkClearPattern27 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern26 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern25 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern24 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern23 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern22 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern21 = New System.Windows.Forms.CheckBox
        Me.chkClearPattern20 = New System.Windows.Forms.CheckBox
        Me.grpClearMask2 = New System.Windows.Forms.GroupBox
        Me.chkClearMask27 = New System.Windows.Forms.CheckBox
        Me.chkClearMask26 = New System.Windows.Forms.CheckBox
        Me.chkClearMask25 = New System.Windows.Forms.CheckBox
        Me.chkClearMask24 = New System.Windows.Forms.CheckBox
        Me.chkClearMask23 = New System.Windows.Forms.CheckBox
        Me.chkClearMask22 = New System.Windows.Forms.CheckBox
        Me.chkClearMask21 = New System.Windows.Forms.CheckBox
        Me.chkClearMask20 = New System.Windows.Forms.CheckBox
        Me.grpSetPattern2 = New System.Windows.Forms.GroupBox
        Me.chkSetPattern27 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern26 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern25 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern24 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern23 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern22 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern21 = New System.Windows.Forms.CheckBox
        Me.chkSetPattern20 = New System.Windows.Forms.CheckBox
        Me.grpSetMask2 = New System.Windows.Forms.GroupBox
        Me.chkSetMask27 = New System.Windows.Forms.CheckBox
        Me.chkSetMask26 = New System.Windows.Forms.CheckBox
        Me.chkSetMask25 = New System.Windows.Forms.CheckBox
        Me.chkSetMask24 = New System.Windows.Forms.CheckBox
        Me.chkSetMask23 = New System.Windows.Forms.CheckBox
        Me.chkSetMask22 = New System.Windows.Forms.CheckBox
        Me.chkSetMask21 = New System.Windows.Forms.CheckBox
        Me.chkSetMask20 = New System.Windows.Forms.CheckBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtZoneLength = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtSpeed = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtSpeedCode = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.cboIDMask0 = New System.Windows.Forms.ComboBox
        Me.cboIDMask3 = New System.Windows.Forms.ComboBox
        Me.cboIDMask2 = New System.Windows.Forms.ComboBox
        Me.cboIDMask1 = New System.Windows.Forms.ComboBox
        Me.cboIDMask4 = New System.Windows.Forms.ComboBox
        Me.cboIDMask5 = New System.Windows.Forms.ComboBox
        Me.cboIDMask6 = New System.Windows.Forms.ComboBox
        Me.cboIDMask7 = New System.Windows.Forms.ComboBox
        Me.lblIDMask = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.btnRead = New System.Windows.Forms.Button
        Me.btnWrite = New System.Windows.Forms.Button
        Me.cboID0 = New System.Windows.Forms.ComboBox
        Me.cboID1 = New System.Windows.Forms.ComboBox
        Me.cboID4 = New System.Windows.Forms.ComboBox
        Me.cboID2 = New System.Windows.Forms.ComboBox
        Me.cboID5 = New System.Windows.Forms.ComboBox
        Me.cboID3 = New System.Windows.Forms.ComboBox
        Me.cboID6 = New System.Windows.Forms.ComboBox
        Me.cboID7 = New System.Windows.Forms.ComboBox
        Me.lblID = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.btnWriteID = New System.Windows.Forms.Button
        Me.btnClearLogic = New System.Windows.Forms.Button
        Me.btnCloneUp = New System.Windows.Forms.Button
        Me.btnCloneDown = New System.Windows.Forms.Button
        Me.btnCloneBoth = New System.Windows.Forms.Button
        Me.chkForceIOP = New System.Windows.Forms.CheckBox
        Me.btnMapIOP = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.radioHex = New System.Windows.Forms.RadioButton
        Me.radioDecimal = New System.Windows.Forms.RadioButton
        Me.gbxIOPOperation = New System.Windows.Forms.GroupBox
        Me.btnSetIOPMode = New System.Windows.Forms.Button
        Me.RadioIOPOperation4 = New System.Windows.Forms.RadioButton
        Me.RadioIOPOperation3 = New System.Windows.Forms.RadioButton
        Me.RadioIOPOperation2 = New System.Windows.Forms.RadioButton
        Me.RadioIOPOperation1 = New System.Windows.Forms.RadioButton
        Me.RadioIOPOperation0 = New System.Windows.Forms.RadioButton
        Me.chkChanAPolarity = New System.Windows.Forms.CheckBox
        Me.chkChanBPolarity = New System.Windows.Forms.CheckBox
        Me.TabControl1.SuspendLayout()
        Me.tabBlock0.SuspendLayout()
        Me.grpFlags0.SuspendLayout()
        Me.grpOutputData0.SuspendLayout()
        Me.grpOutput0.SuspendLayout()
        Me.grpInput0.SuspendLayout()
        Me.grpDelayPattern0.SuspendLayout()
        Me.grpQualPattern0.SuspendLayout()
        Me.grpQualMask0.SuspendLayout()
        Me.grpClearPattern0.SuspendLayout()
        Me.grpClearMask0.SuspendLayout()
        Me.grpSetPattern0.SuspendLayout()
        Me.grpSetMask0.SuspendLayout()
        Me.tabBlock1.SuspendLayout()
        Me.grpFlags1.SuspendLayout()
        Me.grpOutputData1.SuspendLayout()
        Me.grpOutput1.SuspendLayout()
        Me.grpInput1.SuspendLayout()
        Me.grpDelayPattern1.SuspendLayout()
        Me.grpQualPattern1.SuspendLayout()
        Me.grpQualMask1.SuspendLayout()
        Me.grpClearPattern1.SuspendLayout()
        Me.grpClearMask1.SuspendLayout()
        Me.grpSetPattern1.SuspendLayout()
        Me.grpSetMask1.SuspendLayout()
        Me.tabBlock2.SuspendLayout()
        Me.grpFlags2.SuspendLayout()
        Me.grpOutputData2.SuspendLayout()
        Me.grpOutput2.SuspendLayout()
        Me.grpInput2.SuspendLayout()
        Me.grpDelayPattern2.SuspendLayout()
        Me.grpQualPattern2.SuspendLayout()
        Me.grpQualMask2.SuspendLayout()
        Me.grpClearPattern2.SuspendLayout()
        Me.grpClearMask2.SuspendLayout()
        Me.grpSetPattern2.SuspendLayout()
        Me.grpSetMask2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbxIOPOperation.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Right
        Me.TabControl1.Controls.Add(Me.tabBlock0)
        Me.TabControl1.Controls.Add(Me.tabBlock1)
        Me.TabControl1.Controls.Add(Me.tabBlock2)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.ItemSize = New System.Drawing.Size(100, 30)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(3, 3)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(643, 697)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'tabBlock0
        '
        Me.tabBlock0.BackColor = System.Drawing.Color.Transparent
        Me.tabBlock0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.tabBlock0.Controls.Add(Me.txtOutput01)
        Me.tabBlock0.Controls.Add(Me.txtInput01)
        Me.tabBlock0.Controls.Add(Me.txtTimer0)
        Me.tabBlock0.Controls.Add(Me.txtFlags0)
        Me.tabBlock0.Controls.Add(Me.txtOutData0)
        Me.tabBlock0.Controls.Add(Me.txtOutput00)
        Me.tabBlock0.Controls.Add(Me.txtDelay0)
        Me.tabBlock0.Controls.Add(Me.txtQualPattern0)
        Me.tabBlock0.Controls.Add(Me.txtQualMask0)
        Me.tabBlock0.Controls.Add(Me.txtClearPattern0)
        Me.tabBlock0.Controls.Add(Me.txtClearMask0)
        Me.tabBlock0.Controls.Add(Me.txtSetPattern0)
        Me.tabBlock0.Controls.Add(Me.txtSetMask0)
        Me.tabBlock0.Controls.Add(Me.txtInput00)
        Me.tabBlock0.Controls.Add(Me.grpFlags0)
        Me.tabBlock0.Controls.Add(Me.grpOutputData0)
        Me.tabBlock0.Controls.Add(Me.grpOutput0)
        Me.tabBlock0.Controls.Add(Me.grpInput0)
        Me.tabBlock0.Controls.Add(Me.grpDelayPattern0)
        Me.tabBlock0.Controls.Add(Me.grpQualPattern0)
        Me.tabBlock0.Controls.Add(Me.grpQualMask0)
        Me.tabBlock0.Controls.Add(Me.grpClearPattern0)
        Me.tabBlock0.Controls.Add(Me.grpClearMask0)
        Me.tabBlock0.Controls.Add(Me.grpSetPattern0)
        Me.tabBlock0.Controls.Add(Me.grpSetMask0)
        Me.tabBlock0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabBlock0.Location = New System.Drawing.Point(4, 4)
        Me.tabBlock0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tabBlock0.Name = "tabBlock0"
        Me.tabBlock0.Size = New System.Drawing.Size(605, 689)
        Me.tabBlock0.TabIndex = 0
        Me.tabBlock0.Text = " "
        Me.tabBlock0.UseVisualStyleBackColor = True
        '
        'txtOutput01
        '
        Me.txtOutput01.Location = New System.Drawing.Point(407, 530)
        Me.txtOutput01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtOutput01.Name = "txtOutput01"
        Me.txtOutput01.Size = New System.Drawing.Size(51, 23)
        Me.txtOutput01.TabIndex = 31
        Me.txtOutput01.Text = "0"
        Me.txtOutput01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtInput01
        '
        Me.txtInput01.Location = New System.Drawing.Point(409, 32)
        Me.txtInput01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtInput01.Name = "txtInput01"
        Me.txtInput01.Size = New System.Drawing.Size(51, 23)
        Me.txtInput01.TabIndex = 30
        Me.txtInput01.Text = "0"
        Me.txtInput01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTimer0
        '
        Me.txtTimer0.Location = New System.Drawing.Point(500, 646)
        Me.txtTimer0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTimer0.Name = "txtTimer0"
        Me.txtTimer0.Size = New System.Drawing.Size(48, 23)
        Me.txtTimer0.TabIndex = 29
        Me.txtTimer0.Text = "0"
        Me.txtTimer0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFlags0
        '
        Me.txtFlags0.Location = New System.Drawing.Point(409, 646)
        Me.txtFlags0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFlags0.Name = "txtFlags0"
        Me.txtFlags0.Size = New System.Drawing.Size(48, 23)
        Me.txtFlags0.TabIndex = 28
        Me.txtFlags0.Text = "0"
        Me.txtFlags0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOutData0
        '
        Me.txtOutData0.Location = New System.Drawing.Point(409, 586)
        Me.txtOutData0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtOutData0.Name = "txtOutData0"
        Me.txtOutData0.Size = New System.Drawing.Size(48, 23)
        Me.txtOutData0.TabIndex = 28
        Me.txtOutData0.Text = "240"
        Me.txtOutData0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOutput00
        '
        Me.txtOutput00.Location = New System.Drawing.Point(497, 530)
        Me.txtOutput00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtOutput00.Name = "txtOutput00"
        Me.txtOutput00.Size = New System.Drawing.Size(48, 23)
        Me.txtOutput00.TabIndex = 28
        Me.txtOutput00.Text = "0"
        Me.txtOutput00.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDelay0
        '
        Me.txtDelay0.Location = New System.Drawing.Point(409, 485)
        Me.txtDelay0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtDelay0.Name = "txtDelay0"
        Me.txtDelay0.Size = New System.Drawing.Size(48, 23)
        Me.txtDelay0.TabIndex = 28
        Me.txtDelay0.Text = "0"
        Me.txtDelay0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtQualPattern0
        '
        Me.txtQualPattern0.Location = New System.Drawing.Point(409, 404)
        Me.txtQualPattern0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtQualPattern0.Name = "txtQualPattern0"
        Me.txtQualPattern0.Size = New System.Drawing.Size(48, 23)
        Me.txtQualPattern0.TabIndex = 28
        Me.txtQualPattern0.Text = "0"
        Me.txtQualPattern0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtQualMask0
        '
        Me.txtQualMask0.Location = New System.Drawing.Point(409, 345)
        Me.txtQualMask0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtQualMask0.Name = "txtQualMask0"
        Me.txtQualMask0.Size = New System.Drawing.Size(48, 23)
        Me.txtQualMask0.TabIndex = 28
        Me.txtQualMask0.Text = "0"
        Me.txtQualMask0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClearPattern0
        '
        Me.txtClearPattern0.Location = New System.Drawing.Point(409, 263)
        Me.txtClearPattern0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtClearPattern0.Name = "txtClearPattern0"
        Me.txtClearPattern0.Size = New System.Drawing.Size(48, 23)
        Me.txtClearPattern0.TabIndex = 28
        Me.txtClearPattern0.Text = "0"
        Me.txtClearPattern0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClearMask0
        '
        Me.txtClearMask0.Location = New System.Drawing.Point(409, 208)
        Me.txtClearMask0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtClearMask0.Name = "txtClearMask0"
        Me.txtClearMask0.Size = New System.Drawing.Size(48, 23)
        Me.txtClearMask0.TabIndex = 28
        Me.txtClearMask0.Text = "0"
        Me.txtClearMask0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSetPattern0
        '
        Me.txtSetPattern0.Location = New System.Drawing.Point(409, 150)
        Me.txtSetPattern0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSetPattern0.Name = "txtSetPattern0"
        Me.txtSetPattern0.Size = New System.Drawing.Size(48, 23)
        Me.txtSetPattern0.TabIndex = 28
        Me.txtSetPattern0.Text = "0"
        Me.txtSetPattern0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSetMask0
        '
        Me.txtSetMask0.Location = New System.Drawing.Point(409, 92)
        Me.txtSetMask0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSetMask0.Name = "txtSetMask0"
        Me.txtSetMask0.Size = New System.Drawing.Size(48, 23)
        Me.txtSetMask0.TabIndex = 28
        Me.txtSetMask0.Text = "0"
        Me.txtSetMask0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtInput00
        '
        Me.txtInput00.Location = New System.Drawing.Point(497, 32)
        Me.txtInput00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtInput00.Name = "txtInput00"
        Me.txtInput00.Size = New System.Drawing.Size(51, 23)
        Me.txtInput00.TabIndex = 28
        Me.txtInput00.Text = "0"
        Me.txtInput00.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpFlags0
        '
        Me.grpFlags0.Controls.Add(Me.chkFlags07)
        Me.grpFlags0.Controls.Add(Me.chkFlags06)
        Me.grpFlags0.Controls.Add(Me.chkFlags05)
        Me.grpFlags0.Controls.Add(Me.chkFlags04)
        Me.grpFlags0.Controls.Add(Me.chkFlags03)
        Me.grpFlags0.Controls.Add(Me.chkFlags02)
        Me.grpFlags0.Controls.Add(Me.chkFlags01)
        Me.grpFlags0.Controls.Add(Me.chkFlags00)
        Me.grpFlags0.Location = New System.Drawing.Point(13, 620)
        Me.grpFlags0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpFlags0.Name = "grpFlags0"
        Me.grpFlags0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpFlags0.Size = New System.Drawing.Size(360, 57)
        Me.grpFlags0.TabIndex = 25
        Me.grpFlags0.TabStop = False
        Me.grpFlags0.Text = "Logic Operation Flags"
        '
        'chkFlags07
        '
        Me.chkFlags07.AutoSize = True
        Me.chkFlags07.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags07.Location = New System.Drawing.Point(9, 16)
        Me.chkFlags07.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags07.Name = "chkFlags07"
        Me.chkFlags07.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags07.TabIndex = 15
        Me.chkFlags07.Text = "7"
        Me.chkFlags07.UseVisualStyleBackColor = True
        '
        'chkFlags06
        '
        Me.chkFlags06.AutoSize = True
        Me.chkFlags06.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags06.Location = New System.Drawing.Point(53, 16)
        Me.chkFlags06.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags06.Name = "chkFlags06"
        Me.chkFlags06.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags06.TabIndex = 14
        Me.chkFlags06.Text = "6"
        Me.chkFlags06.UseVisualStyleBackColor = True
        '
        'chkFlags05
        '
        Me.chkFlags05.AutoSize = True
        Me.chkFlags05.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags05.Location = New System.Drawing.Point(97, 16)
        Me.chkFlags05.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags05.Name = "chkFlags05"
        Me.chkFlags05.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags05.TabIndex = 13
        Me.chkFlags05.Text = "5"
        Me.chkFlags05.UseVisualStyleBackColor = True
        '
        'chkFlags04
        '
        Me.chkFlags04.AutoSize = True
        Me.chkFlags04.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags04.Location = New System.Drawing.Point(141, 17)
        Me.chkFlags04.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags04.Name = "chkFlags04"
        Me.chkFlags04.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags04.TabIndex = 12
        Me.chkFlags04.Text = "4"
        Me.chkFlags04.UseVisualStyleBackColor = True
        '
        'chkFlags03
        '
        Me.chkFlags03.AutoSize = True
        Me.chkFlags03.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags03.Location = New System.Drawing.Point(185, 16)
        Me.chkFlags03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags03.Name = "chkFlags03"
        Me.chkFlags03.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags03.TabIndex = 11
        Me.chkFlags03.Text = "3"
        Me.chkFlags03.UseVisualStyleBackColor = True
        '
        'chkFlags02
        '
        Me.chkFlags02.AutoSize = True
        Me.chkFlags02.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags02.Location = New System.Drawing.Point(227, 16)
        Me.chkFlags02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags02.Name = "chkFlags02"
        Me.chkFlags02.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags02.TabIndex = 10
        Me.chkFlags02.Text = "2"
        Me.chkFlags02.UseVisualStyleBackColor = True
        '
        'chkFlags01
        '
        Me.chkFlags01.AutoSize = True
        Me.chkFlags01.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags01.Location = New System.Drawing.Point(268, 16)
        Me.chkFlags01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags01.Name = "chkFlags01"
        Me.chkFlags01.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags01.TabIndex = 9
        Me.chkFlags01.Text = "1"
        Me.chkFlags01.UseVisualStyleBackColor = True
        '
        'chkFlags00
        '
        Me.chkFlags00.AutoSize = True
        Me.chkFlags00.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags00.Location = New System.Drawing.Point(309, 16)
        Me.chkFlags00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags00.Name = "chkFlags00"
        Me.chkFlags00.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags00.TabIndex = 8
        Me.chkFlags00.Text = "0"
        Me.chkFlags00.UseVisualStyleBackColor = True
        '
        'grpOutputData0
        '
        Me.grpOutputData0.Controls.Add(Me.chkOutput07)
        Me.grpOutputData0.Controls.Add(Me.chkOutput06)
        Me.grpOutputData0.Controls.Add(Me.chkOutput05)
        Me.grpOutputData0.Controls.Add(Me.chkOutput04)
        Me.grpOutputData0.Controls.Add(Me.chkOutput03)
        Me.grpOutputData0.Controls.Add(Me.chkOutput02)
        Me.grpOutputData0.Controls.Add(Me.chkOutput01)
        Me.grpOutputData0.Controls.Add(Me.chkOutput00)
        Me.grpOutputData0.Location = New System.Drawing.Point(13, 562)
        Me.grpOutputData0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutputData0.Name = "grpOutputData0"
        Me.grpOutputData0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutputData0.Size = New System.Drawing.Size(360, 57)
        Me.grpOutputData0.TabIndex = 24
        Me.grpOutputData0.TabStop = False
        Me.grpOutputData0.Text = "Output Signal Mask and Pattern"
        '
        'chkOutput07
        '
        Me.chkOutput07.AutoSize = True
        Me.chkOutput07.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput07.Checked = True
        Me.chkOutput07.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput07.Location = New System.Drawing.Point(4, 16)
        Me.chkOutput07.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput07.Name = "chkOutput07"
        Me.chkOutput07.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput07.TabIndex = 15
        Me.chkOutput07.Text = "4M"
        Me.chkOutput07.UseVisualStyleBackColor = True
        '
        'chkOutput06
        '
        Me.chkOutput06.AutoSize = True
        Me.chkOutput06.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput06.Checked = True
        Me.chkOutput06.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput06.Location = New System.Drawing.Point(48, 16)
        Me.chkOutput06.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput06.Name = "chkOutput06"
        Me.chkOutput06.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput06.TabIndex = 14
        Me.chkOutput06.Text = "3M"
        Me.chkOutput06.UseVisualStyleBackColor = True
        '
        'chkOutput05
        '
        Me.chkOutput05.AutoSize = True
        Me.chkOutput05.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput05.Checked = True
        Me.chkOutput05.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput05.Location = New System.Drawing.Point(92, 16)
        Me.chkOutput05.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput05.Name = "chkOutput05"
        Me.chkOutput05.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput05.TabIndex = 13
        Me.chkOutput05.Text = "2M"
        Me.chkOutput05.UseVisualStyleBackColor = True
        '
        'chkOutput04
        '
        Me.chkOutput04.AutoSize = True
        Me.chkOutput04.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput04.Checked = True
        Me.chkOutput04.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput04.Location = New System.Drawing.Point(136, 17)
        Me.chkOutput04.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput04.Name = "chkOutput04"
        Me.chkOutput04.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput04.TabIndex = 12
        Me.chkOutput04.Text = "1M"
        Me.chkOutput04.UseVisualStyleBackColor = True
        '
        'chkOutput03
        '
        Me.chkOutput03.AutoSize = True
        Me.chkOutput03.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput03.Location = New System.Drawing.Point(180, 16)
        Me.chkOutput03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput03.Name = "chkOutput03"
        Me.chkOutput03.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput03.TabIndex = 11
        Me.chkOutput03.Text = "4S"
        Me.chkOutput03.UseVisualStyleBackColor = True
        '
        'chkOutput02
        '
        Me.chkOutput02.AutoSize = True
        Me.chkOutput02.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput02.Location = New System.Drawing.Point(221, 16)
        Me.chkOutput02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput02.Name = "chkOutput02"
        Me.chkOutput02.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput02.TabIndex = 10
        Me.chkOutput02.Text = "3S"
        Me.chkOutput02.UseVisualStyleBackColor = True
        '
        'chkOutput01
        '
        Me.chkOutput01.AutoSize = True
        Me.chkOutput01.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput01.Location = New System.Drawing.Point(263, 16)
        Me.chkOutput01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput01.Name = "chkOutput01"
        Me.chkOutput01.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput01.TabIndex = 9
        Me.chkOutput01.Text = "2S"
        Me.chkOutput01.UseVisualStyleBackColor = True
        '
        'chkOutput00
        '
        Me.chkOutput00.AutoSize = True
        Me.chkOutput00.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput00.Location = New System.Drawing.Point(304, 16)
        Me.chkOutput00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput00.Name = "chkOutput00"
        Me.chkOutput00.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput00.TabIndex = 8
        Me.chkOutput00.Text = "1S"
        Me.chkOutput00.UseVisualStyleBackColor = True
        '
        'grpOutput0
        '
        Me.grpOutput0.Controls.Add(Me.cboOutput03)
        Me.grpOutput0.Controls.Add(Me.cboOutput02)
        Me.grpOutput0.Controls.Add(Me.cboOutput01)
        Me.grpOutput0.Controls.Add(Me.cboOutput00)
        Me.grpOutput0.Location = New System.Drawing.Point(11, 511)
        Me.grpOutput0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutput0.Name = "grpOutput0"
        Me.grpOutput0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutput0.Size = New System.Drawing.Size(367, 52)
        Me.grpOutput0.TabIndex = 23
        Me.grpOutput0.TabStop = False
        Me.grpOutput0.Text = "Output Signal Selectors (4, 3, 2, 1)"
        '
        'cboOutput03
        '
        Me.cboOutput03.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput03.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput03.FormattingEnabled = True
        Me.cboOutput03.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput03.Location = New System.Drawing.Point(3, 18)
        Me.cboOutput03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput03.MaxDropDownItems = 16
        Me.cboOutput03.Name = "cboOutput03"
        Me.cboOutput03.Size = New System.Drawing.Size(83, 25)
        Me.cboOutput03.TabIndex = 8
        '
        'cboOutput02
        '
        Me.cboOutput02.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput02.FormattingEnabled = True
        Me.cboOutput02.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput02.Location = New System.Drawing.Point(95, 18)
        Me.cboOutput02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput02.MaxDropDownItems = 16
        Me.cboOutput02.Name = "cboOutput02"
        Me.cboOutput02.Size = New System.Drawing.Size(83, 25)
        Me.cboOutput02.TabIndex = 7
        '
        'cboOutput01
        '
        Me.cboOutput01.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput01.FormattingEnabled = True
        Me.cboOutput01.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput01.Location = New System.Drawing.Point(187, 18)
        Me.cboOutput01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput01.MaxDropDownItems = 16
        Me.cboOutput01.Name = "cboOutput01"
        Me.cboOutput01.Size = New System.Drawing.Size(83, 25)
        Me.cboOutput01.TabIndex = 6
        '
        'cboOutput00
        '
        Me.cboOutput00.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput00.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput00.FormattingEnabled = True
        Me.cboOutput00.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput00.Location = New System.Drawing.Point(279, 18)
        Me.cboOutput00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput00.MaxDropDownItems = 16
        Me.cboOutput00.Name = "cboOutput00"
        Me.cboOutput00.Size = New System.Drawing.Size(83, 25)
        Me.cboOutput00.TabIndex = 5
        '
        'grpInput0
        '
        Me.grpInput0.Controls.Add(Me.cboInput03)
        Me.grpInput0.Controls.Add(Me.cboInput02)
        Me.grpInput0.Controls.Add(Me.cboInput01)
        Me.grpInput0.Controls.Add(Me.cboInput00)
        Me.grpInput0.Location = New System.Drawing.Point(12, 10)
        Me.grpInput0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpInput0.Name = "grpInput0"
        Me.grpInput0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpInput0.Size = New System.Drawing.Size(367, 52)
        Me.grpInput0.TabIndex = 22
        Me.grpInput0.TabStop = False
        Me.grpInput0.Text = "Input Signal Selectors"
        '
        'cboInput03
        '
        Me.cboInput03.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput03.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput03.FormattingEnabled = True
        Me.cboInput03.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput03.Location = New System.Drawing.Point(3, 18)
        Me.cboInput03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput03.MaxDropDownItems = 16
        Me.cboInput03.Name = "cboInput03"
        Me.cboInput03.Size = New System.Drawing.Size(83, 25)
        Me.cboInput03.TabIndex = 8
        '
        'cboInput02
        '
        Me.cboInput02.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput02.FormattingEnabled = True
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub

End Class

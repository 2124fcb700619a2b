Partial Class frm_LogicBlock
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_LogicBlock))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Timer0 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.TimerFlags0D0 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags0D1 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags0D2 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags0D3 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags0D4 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags0D5 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags0D6 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags0D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.OutStatePattern0D0 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern0D1 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern0D2 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern0D3 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern0D4 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern0D5 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern0D6 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern0D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.OutDelayPattern0D0 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern0D1 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern0D2 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern0D3 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern0D4 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern0D5 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern0D6 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern0D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.StatePattern0D0 = New System.Windows.Forms.CheckBox()
        Me.StatePattern0D1 = New System.Windows.Forms.CheckBox()
        Me.StatePattern0D2 = New System.Windows.Forms.CheckBox()
        Me.StatePattern0D3 = New System.Windows.Forms.CheckBox()
        Me.StatePattern0D4 = New System.Windows.Forms.CheckBox()
        Me.StatePattern0D5 = New System.Windows.Forms.CheckBox()
        Me.StatePattern0D6 = New System.Windows.Forms.CheckBox()
        Me.StatePattern0D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.StateMask0D0 = New System.Windows.Forms.CheckBox()
        Me.StateMask0D1 = New System.Windows.Forms.CheckBox()
        Me.StateMask0D2 = New System.Windows.Forms.CheckBox()
        Me.StateMask0D3 = New System.Windows.Forms.CheckBox()
        Me.StateMask0D4 = New System.Windows.Forms.CheckBox()
        Me.StateMask0D5 = New System.Windows.Forms.CheckBox()
        Me.StateMask0D6 = New System.Windows.Forms.CheckBox()
        Me.StateMask0D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ClrPattern0D0 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern0D1 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern0D2 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern0D3 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern0D4 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern0D5 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern0D6 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern0D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ClrMask0D0 = New System.Windows.Forms.CheckBox()
        Me.ClrMask0D1 = New System.Windows.Forms.CheckBox()
        Me.ClrMask0D2 = New System.Windows.Forms.CheckBox()
        Me.ClrMask0D3 = New System.Windows.Forms.CheckBox()
        Me.ClrMask0D4 = New System.Windows.Forms.CheckBox()
        Me.ClrMask0D5 = New System.Windows.Forms.CheckBox()
        Me.ClrMask0D6 = New System.Windows.Forms.CheckBox()
        Me.ClrMask0D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SetMask0D0 = New System.Windows.Forms.CheckBox()
        Me.SetMask0D1 = New System.Windows.Forms.CheckBox()
        Me.SetMask0D2 = New System.Windows.Forms.CheckBox()
        Me.SetMask0D3 = New System.Windows.Forms.CheckBox()
        Me.SetMask0D4 = New System.Windows.Forms.CheckBox()
        Me.SetMask0D5 = New System.Windows.Forms.CheckBox()
        Me.SetMask0D6 = New System.Windows.Forms.CheckBox()
        Me.SetMask0D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SetPattern0D0 = New System.Windows.Forms.CheckBox()
        Me.SetPattern0D1 = New System.Windows.Forms.CheckBox()
        Me.SetPattern0D2 = New System.Windows.Forms.CheckBox()
        Me.SetPattern0D3 = New System.Windows.Forms.CheckBox()
        Me.SetPattern0D4 = New System.Windows.Forms.CheckBox()
        Me.SetPattern0D5 = New System.Windows.Forms.CheckBox()
        Me.SetPattern0D6 = New System.Windows.Forms.CheckBox()
        Me.SetPattern0D7 = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.TimerFlags1D0 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags1D1 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags1D2 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags1D3 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags1D4 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags1D5 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags1D6 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags1D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.OutStatePattern1D0 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern1D1 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern1D2 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern1D3 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern1D4 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern1D5 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern1D6 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern1D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.OutDelayPattern1D0 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern1D1 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern1D2 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern1D3 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern1D4 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern1D5 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern1D6 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern1D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.StatePattern1D0 = New System.Windows.Forms.CheckBox()
        Me.StatePattern1D1 = New System.Windows.Forms.CheckBox()
        Me.StatePattern1D2 = New System.Windows.Forms.CheckBox()
        Me.StatePattern1D3 = New System.Windows.Forms.CheckBox()
        Me.StatePattern1D4 = New System.Windows.Forms.CheckBox()
        Me.StatePattern1D5 = New System.Windows.Forms.CheckBox()
        Me.StatePattern1D6 = New System.Windows.Forms.CheckBox()
        Me.StatePattern1D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.StateMask1D0 = New System.Windows.Forms.CheckBox()
        Me.StateMask1D1 = New System.Windows.Forms.CheckBox()
        Me.StateMask1D2 = New System.Windows.Forms.CheckBox()
        Me.StateMask1D3 = New System.Windows.Forms.CheckBox()
        Me.StateMask1D4 = New System.Windows.Forms.CheckBox()
        Me.StateMask1D5 = New System.Windows.Forms.CheckBox()
        Me.StateMask1D6 = New System.Windows.Forms.CheckBox()
        Me.StateMask1D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.ClrPattern1D0 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern1D1 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern1D2 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern1D3 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern1D4 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern1D5 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern1D6 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern1D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.ClrMask1D0 = New System.Windows.Forms.CheckBox()
        Me.ClrMask1D1 = New System.Windows.Forms.CheckBox()
        Me.ClrMask1D2 = New System.Windows.Forms.CheckBox()
        Me.ClrMask1D3 = New System.Windows.Forms.CheckBox()
        Me.ClrMask1D4 = New System.Windows.Forms.CheckBox()
        Me.ClrMask1D5 = New System.Windows.Forms.CheckBox()
        Me.ClrMask1D6 = New System.Windows.Forms.CheckBox()
        Me.ClrMask1D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.SetMask1D0 = New System.Windows.Forms.CheckBox()
        Me.SetMask1D1 = New System.Windows.Forms.CheckBox()
        Me.SetMask1D2 = New System.Windows.Forms.CheckBox()
        Me.SetMask1D3 = New System.Windows.Forms.CheckBox()
        Me.SetMask1D4 = New System.Windows.Forms.CheckBox()
        Me.SetMask1D5 = New System.Windows.Forms.CheckBox()
        Me.SetMask1D6 = New System.Windows.Forms.CheckBox()
        Me.SetMask1D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.SetPattern1D0 = New System.Windows.Forms.CheckBox()
        Me.SetPattern1D1 = New System.Windows.Forms.CheckBox()
        Me.SetPattern1D2 = New System.Windows.Forms.CheckBox()
        Me.SetPattern1D3 = New System.Windows.Forms.CheckBox()
        Me.SetPattern1D4 = New System.Windows.Forms.CheckBox()
        Me.SetPattern1D5 = New System.Windows.Forms.CheckBox()
        Me.SetPattern1D6 = New System.Windows.Forms.CheckBox()
        Me.SetPattern1D7 = New System.Windows.Forms.CheckBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.TimerFlags2D0 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags2D1 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags2D2 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags2D3 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags2D4 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags2D5 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags2D6 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags2D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.OutStatePattern2D0 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern2D1 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern2D2 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern2D3 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern2D4 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern2D5 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern2D6 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern2D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.OutDelayPattern2D0 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern2D1 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern2D2 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern2D3 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern2D4 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern2D5 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern2D6 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern2D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.StatePattern2D0 = New System.Windows.Forms.CheckBox()
        Me.StatePattern2D1 = New System.Windows.Forms.CheckBox()
        Me.StatePattern2D2 = New System.Windows.Forms.CheckBox()
        Me.StatePattern2D3 = New System.Windows.Forms.CheckBox()
        Me.StatePattern2D4 = New System.Windows.Forms.CheckBox()
        Me.StatePattern2D5 = New System.Windows.Forms.CheckBox()
        Me.StatePattern2D6 = New System.Windows.Forms.CheckBox()
        Me.StatePattern2D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.StateMask2D0 = New System.Windows.Forms.CheckBox()
        Me.StateMask2D1 = New System.Windows.Forms.CheckBox()
        Me.StateMask2D2 = New System.Windows.Forms.CheckBox()
        Me.StateMask2D3 = New System.Windows.Forms.CheckBox()
        Me.StateMask2D4 = New System.Windows.Forms.CheckBox()
        Me.StateMask2D5 = New System.Windows.Forms.CheckBox()
        Me.StateMask2D6 = New System.Windows.Forms.CheckBox()
        Me.StateMask2D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox24 = New System.Windows.Forms.GroupBox()
        Me.ClrPattern2D0 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern2D1 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern2D2 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern2D3 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern2D4 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern2D5 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern2D6 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern2D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox25 = New System.Windows.Forms.GroupBox()
        Me.ClrMask2D0 = New System.Windows.Forms.CheckBox()
        Me.ClrMask2D1 = New System.Windows.Forms.CheckBox()
        Me.ClrMask2D2 = New System.Windows.Forms.CheckBox()
        Me.ClrMask2D3 = New System.Windows.Forms.CheckBox()
        Me.ClrMask2D4 = New System.Windows.Forms.CheckBox()
        Me.ClrMask2D5 = New System.Windows.Forms.CheckBox()
        Me.ClrMask2D6 = New System.Windows.Forms.CheckBox()
        Me.ClrMask2D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox26 = New System.Windows.Forms.GroupBox()
        Me.SetMask2D0 = New System.Windows.Forms.CheckBox()
        Me.SetMask2D1 = New System.Windows.Forms.CheckBox()
        Me.SetMask2D2 = New System.Windows.Forms.CheckBox()
        Me.SetMask2D3 = New System.Windows.Forms.CheckBox()
        Me.SetMask2D4 = New System.Windows.Forms.CheckBox()
        Me.SetMask2D5 = New System.Windows.Forms.CheckBox()
        Me.SetMask2D6 = New System.Windows.Forms.CheckBox()
        Me.SetMask2D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox27 = New System.Windows.Forms.GroupBox()
        Me.SetPattern2D0 = New System.Windows.Forms.CheckBox()
        Me.SetPattern2D1 = New System.Windows.Forms.CheckBox()
        Me.SetPattern2D2 = New System.Windows.Forms.CheckBox()
        Me.SetPattern2D3 = New System.Windows.Forms.CheckBox()
        Me.SetPattern2D4 = New System.Windows.Forms.CheckBox()
        Me.SetPattern2D5 = New System.Windows.Forms.CheckBox()
        Me.SetPattern2D6 = New System.Windows.Forms.CheckBox()
        Me.SetPattern2D7 = New System.Windows.Forms.CheckBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Timer3 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox28 = New System.Windows.Forms.GroupBox()
        Me.TimerFlags3D0 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags3D1 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags3D2 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags3D3 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags3D4 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags3D5 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags3D6 = New System.Windows.Forms.CheckBox()
        Me.TimerFlags3D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox29 = New System.Windows.Forms.GroupBox()
        Me.OutStatePattern3D0 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern3D1 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern3D2 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern3D3 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern3D4 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern3D5 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern3D6 = New System.Windows.Forms.CheckBox()
        Me.OutStatePattern3D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox30 = New System.Windows.Forms.GroupBox()
        Me.OutDelayPattern3D0 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern3D1 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern3D2 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern3D3 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern3D4 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern3D5 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern3D6 = New System.Windows.Forms.CheckBox()
        Me.OutDelayPattern3D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox31 = New System.Windows.Forms.GroupBox()
        Me.StatePattern3D0 = New System.Windows.Forms.CheckBox()
        Me.StatePattern3D1 = New System.Windows.Forms.CheckBox()
        Me.StatePattern3D2 = New System.Windows.Forms.CheckBox()
        Me.StatePattern3D3 = New System.Windows.Forms.CheckBox()
        Me.StatePattern3D4 = New System.Windows.Forms.CheckBox()
        Me.StatePattern3D5 = New System.Windows.Forms.CheckBox()
        Me.StatePattern3D6 = New System.Windows.Forms.CheckBox()
        Me.StatePattern3D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox32 = New System.Windows.Forms.GroupBox()
        Me.StateMask3D0 = New System.Windows.Forms.CheckBox()
        Me.StateMask3D1 = New System.Windows.Forms.CheckBox()
        Me.StateMask3D2 = New System.Windows.Forms.CheckBox()
        Me.StateMask3D3 = New System.Windows.Forms.CheckBox()
        Me.StateMask3D4 = New System.Windows.Forms.CheckBox()
        Me.StateMask3D5 = New System.Windows.Forms.CheckBox()
        Me.StateMask3D6 = New System.Windows.Forms.CheckBox()
        Me.StateMask3D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox33 = New System.Windows.Forms.GroupBox()
        Me.ClrPattern3D0 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern3D1 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern3D2 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern3D3 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern3D4 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern3D5 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern3D6 = New System.Windows.Forms.CheckBox()
        Me.ClrPattern3D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox34 = New System.Windows.Forms.GroupBox()
        Me.ClrMask3D0 = New System.Windows.Forms.CheckBox()
        Me.ClrMask3D1 = New System.Windows.Forms.CheckBox()
        Me.ClrMask3D2 = New System.Windows.Forms.CheckBox()
        Me.ClrMask3D3 = New System.Windows.Forms.CheckBox()
        Me.ClrMask3D4 = New System.Windows.Forms.CheckBox()
        Me.ClrMask3D5 = New System.Windows.Forms.CheckBox()
        Me.ClrMask3D6 = New System.Windows.Forms.CheckBox()
        Me.ClrMask3D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox35 = New System.Windows.Forms.GroupBox()
        Me.SetMask3D0 = New System.Windows.Forms.CheckBox()
        Me.SetMask3D1 = New System.Windows.Forms.CheckBox()
        Me.SetMask3D2 = New System.Windows.Forms.CheckBox()
        Me.SetMask3D3 = New System.Windows.Forms.CheckBox()
        Me.SetMask3D4 = New System.Windows.Forms.CheckBox()
        Me.SetMask3D5 = New System.Windows.Forms.CheckBox()
        Me.SetMask3D6 = New System.Windows.Forms.CheckBox()
        Me.SetMask3D7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox36 = New System.Windows.Forms.GroupBox()
        Me.SetPattern3D0 = New System.Windows.Forms.CheckBox()
        Me.SetPattern3D1 = New System.Windows.Forms.CheckBox()
        Me.SetPattern3D2 = New System.Windows.Forms.CheckBox()
        Me.SetPattern3D3 = New System.Windows.Forms.CheckBox()
        Me.SetPattern3D4 = New System.Windows.Forms.CheckBox()
        Me.SetPattern3D5 = New System.Windows.Forms.CheckBox()
        Me.SetPattern3D6 = New System.Windows.Forms.CheckBox()
        Me.SetPattern3D7 = New System.Windows.Forms.CheckBox()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.btnDone = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnExportLogic = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.Timer0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox24.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.GroupBox27.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.Timer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox28.SuspendLayout()
        Me.GroupBox29.SuspendLayout()
        Me.GroupBox30.SuspendLayout()
        Me.GroupBox31.SuspendLayout()
        Me.GroupBox32.SuspendLayout()
        Me.GroupBox33.SuspendLayout()
        Me.GroupBox34.SuspendLayout()
        Me.GroupBox35.SuspendLayout()
        Me.GroupBox36.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(296, 472)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Timer0)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(288, 446)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Block 0"
        '
        'Timer0
        '
        Me.Timer0.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Timer0.Location = New System.Drawing.Point(96, 416)
        Me.Timer0.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.Timer0.Name = "Timer0"
        Me.Timer0.Size = New System.Drawing.Size(72, 20)
        Me.Timer0.TabIndex = 9
        Me.Timer0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.TimerFlags0D0)
        Me.GroupBox9.Controls.Add(Me.TimerFlags0D1)
        Me.GroupBox9.Controls.Add(Me.TimerFlags0D2)
        Me.GroupBox9.Controls.Add(Me.TimerFlags0D3)
        Me.GroupBox9.Controls.Add(Me.TimerFlags0D4)
        Me.GroupBox9.Controls.Add(Me.TimerFlags0D5)
        Me.GroupBox9.Controls.Add(Me.TimerFlags0D6)
        Me.GroupBox9.Controls.Add(Me.TimerFlags0D7)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 360)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox9.TabIndex = 8
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "TimerFlags"
        '
        'TimerFlags0D0
        '
        Me.TimerFlags0D0.Location = New System.Drawing.Point(232, 16)
        Me.TimerFlags0D0.Name = "TimerFlags0D0"
        Me.TimerFlags0D0.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags0D0.TabIndex = 7
        Me.TimerFlags0D0.Text = "0"
        '
        'TimerFlags0D1
        '
        Me.TimerFlags0D1.Location = New System.Drawing.Point(200, 16)
        Me.TimerFlags0D1.Name = "TimerFlags0D1"
        Me.TimerFlags0D1.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags0D1.TabIndex = 6
        Me.TimerFlags0D1.Text = "1"
        '
        'TimerFlags0D2
        '
        Me.TimerFlags0D2.Location = New System.Drawing.Point(168, 16)
        Me.TimerFlags0D2.Name = "TimerFlags0D2"
        Me.TimerFlags0D2.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags0D2.TabIndex = 5
        Me.TimerFlags0D2.Text = "2"
        '
        'TimerFlags0D3
        '
        Me.TimerFlags0D3.Location = New System.Drawing.Point(136, 16)
        Me.TimerFlags0D3.Name = "TimerFlags0D3"
        Me.TimerFlags0D3.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags0D3.TabIndex = 4
        Me.TimerFlags0D3.Text = "3"
        '
        'TimerFlags0D4
        '
        Me.TimerFlags0D4.Location = New System.Drawing.Point(104, 16)
        Me.TimerFlags0D4.Name = "TimerFlags0D4"
        Me.TimerFlags0D4.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags0D4.TabIndex = 3
        Me.TimerFlags0D4.Text = "4"
        '
        'TimerFlags0D5
        '
        Me.TimerFlags0D5.Location = New System.Drawing.Point(72, 16)
        Me.TimerFlags0D5.Name = "TimerFlags0D5"
        Me.TimerFlags0D5.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags0D5.TabIndex = 2
        Me.TimerFlags0D5.Text = "5"
        '
        'TimerFlags0D6
        '
        Me.TimerFlags0D6.Location = New System.Drawing.Point(40, 16)
        Me.TimerFlags0D6.Name = "TimerFlags0D6"
        Me.TimerFlags0D6.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags0D6.TabIndex = 1
        Me.TimerFlags0D6.Text = "6"
        '
        'TimerFlags0D7
        '
        Me.TimerFlags0D7.Location = New System.Drawing.Point(8, 16)
        Me.TimerFlags0D7.Name = "TimerFlags0D7"
        Me.TimerFlags0D7.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags0D7.TabIndex = 0
        Me.TimerFlags0D7.Text = "7"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.OutStatePattern0D0)
        Me.GroupBox8.Controls.Add(Me.OutStatePattern0D1)
        Me.GroupBox8.Controls.Add(Me.OutStatePattern0D2)
        Me.GroupBox8.Controls.Add(Me.OutStatePattern0D3)
        Me.GroupBox8.Controls.Add(Me.OutStatePattern0D4)
        Me.GroupBox8.Controls.Add(Me.OutStatePattern0D5)
        Me.GroupBox8.Controls.Add(Me.OutStatePattern0D6)
        Me.GroupBox8.Controls.Add(Me.OutStatePattern0D7)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 312)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox8.TabIndex = 7
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "OutStatePattern"
        '
        'OutStatePattern0D0
        '
        Me.OutStatePattern0D0.Location = New System.Drawing.Point(232, 16)
        Me.OutStatePattern0D0.Name = "OutStatePattern0D0"
        Me.OutStatePattern0D0.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern0D0.TabIndex = 7
        Me.OutStatePattern0D0.Text = "0"
        '
        'OutStatePattern0D1
        '
        Me.OutStatePattern0D1.Location = New System.Drawing.Point(200, 16)
        Me.OutStatePattern0D1.Name = "OutStatePattern0D1"
        Me.OutStatePattern0D1.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern0D1.TabIndex = 6
        Me.OutStatePattern0D1.Text = "1"
        '
        'OutStatePattern0D2
        '
        Me.OutStatePattern0D2.Location = New System.Drawing.Point(168, 16)
        Me.OutStatePattern0D2.Name = "OutStatePattern0D2"
        Me.OutStatePattern0D2.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern0D2.TabIndex = 5
        Me.OutStatePattern0D2.Text = "2"
        '
        'OutStatePattern0D3
        '
        Me.OutStatePattern0D3.Location = New System.Drawing.Point(136, 16)
        Me.OutStatePattern0D3.Name = "OutStatePattern0D3"
        Me.OutStatePattern0D3.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern0D3.TabIndex = 4
        Me.OutStatePattern0D3.Text = "3"
        '
        'OutStatePattern0D4
        '
        Me.OutStatePattern0D4.Location = New System.Drawing.Point(104, 16)
        Me.OutStatePattern0D4.Name = "OutStatePattern0D4"
        Me.OutStatePattern0D4.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern0D4.TabIndex = 3
        Me.OutStatePattern0D4.Text = "4"
        '
        'OutStatePattern0D5
        '
        Me.OutStatePattern0D5.Location = New System.Drawing.Point(72, 16)
        Me.OutStatePattern0D5.Name = "OutStatePattern0D5"
        Me.OutStatePattern0D5.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern0D5.TabIndex = 2
        Me.OutStatePattern0D5.Text = "5"
        '
        'OutStatePattern0D6
        '
        Me.OutStatePattern0D6.Location = New System.Drawing.Point(40, 16)
        Me.OutStatePattern0D6.Name = "OutStatePattern0D6"
        Me.OutStatePattern0D6.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern0D6.TabIndex = 1
        Me.OutStatePattern0D6.Text = "6"
        '
        'OutStatePattern0D7
        '
        Me.OutStatePattern0D7.Location = New System.Drawing.Point(8, 16)
        Me.OutStatePattern0D7.Name = "OutStatePattern0D7"
        Me.OutStatePattern0D7.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern0D7.TabIndex = 0
        Me.OutStatePattern0D7.Text = "7"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.OutDelayPattern0D0)
        Me.GroupBox7.Controls.Add(Me.OutDelayPattern0D1)
        Me.GroupBox7.Controls.Add(Me.OutDelayPattern0D2)
        Me.GroupBox7.Controls.Add(Me.OutDelayPattern0D3)
        Me.GroupBox7.Controls.Add(Me.OutDelayPattern0D4)
        Me.GroupBox7.Controls.Add(Me.OutDelayPattern0D5)
        Me.GroupBox7.Controls.Add(Me.OutDelayPattern0D6)
        Me.GroupBox7.Controls.Add(Me.OutDelayPattern0D7)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 272)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "OutDelayPattern"
        '
        'OutDelayPattern0D0
        '
        Me.OutDelayPattern0D0.Location = New System.Drawing.Point(232, 16)
        Me.OutDelayPattern0D0.Name = "OutDelayPattern0D0"
        Me.OutDelayPattern0D0.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern0D0.TabIndex = 7
        Me.OutDelayPattern0D0.Text = "0"
        '
        'OutDelayPattern0D1
        '
        Me.OutDelayPattern0D1.Location = New System.Drawing.Point(200, 16)
        Me.OutDelayPattern0D1.Name = "OutDelayPattern0D1"
        Me.OutDelayPattern0D1.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern0D1.TabIndex = 6
        Me.OutDelayPattern0D1.Text = "1"
        '
        'OutDelayPattern0D2
        '
        Me.OutDelayPattern0D2.Location = New System.Drawing.Point(168, 16)
        Me.OutDelayPattern0D2.Name = "OutDelayPattern0D2"
        Me.OutDelayPattern0D2.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern0D2.TabIndex = 5
        Me.OutDelayPattern0D2.Text = "2"
        '
        'OutDelayPattern0D3
        '
        Me.OutDelayPattern0D3.Location = New System.Drawing.Point(136, 16)
        Me.OutDelayPattern0D3.Name = "OutDelayPattern0D3"
        Me.OutDelayPattern0D3.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern0D3.TabIndex = 4
        Me.OutDelayPattern0D3.Text = "3"
        '
        'OutDelayPattern0D4
        '
        Me.OutDelayPattern0D4.Location = New System.Drawing.Point(104, 16)
        Me.OutDelayPattern0D4.Name = "OutDelayPattern0D4"
        Me.OutDelayPattern0D4.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern0D4.TabIndex = 3
        Me.OutDelayPattern0D4.Text = "4"
        '
        'OutDelayPattern0D5
        '
        Me.OutDelayPattern0D5.Location = New System.Drawing.Point(72, 16)
        Me.OutDelayPattern0D5.Name = "OutDelayPattern0D5"
        Me.OutDelayPattern0D5.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern0D5.TabIndex = 2
        Me.OutDelayPattern0D5.Text = "5"
        '
        'OutDelayPattern0D6
        '
        Me.OutDelayPattern0D6.Location = New System.Drawing.Point(40, 16)
        Me.OutDelayPattern0D6.Name = "OutDelayPattern0D6"
        Me.OutDelayPattern0D6.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern0D6.TabIndex = 1
        Me.OutDelayPattern0D6.Text = "6"
        '
        'OutDelayPattern0D7
        '
        Me.OutDelayPattern0D7.Location = New System.Drawing.Point(8, 16)
        Me.OutDelayPattern0D7.Name = "OutDelayPattern0D7"
        Me.OutDelayPattern0D7.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern0D7.TabIndex = 0
        Me.OutDelayPattern0D7.Text = "7"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.StatePattern0D0)
        Me.GroupBox6.Controls.Add(Me.StatePattern0D1)
        Me.GroupBox6.Controls.Add(Me.StatePattern0D2)
        Me.GroupBox6.Controls.Add(Me.StatePattern0D3)
        Me.GroupBox6.Controls.Add(Me.StatePattern0D4)
        Me.GroupBox6.Controls.Add(Me.StatePattern0D5)
        Me.GroupBox6.Controls.Add(Me.StatePattern0D6)
        Me.GroupBox6.Controls.Add(Me.StatePattern0D7)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 224)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "StatePattern"
        '
        'StatePattern0D0
        '
        Me.StatePattern0D0.Location = New System.Drawing.Point(232, 16)
        Me.StatePattern0D0.Name = "StatePattern0D0"
        Me.StatePattern0D0.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern0D0.TabIndex = 7
        Me.StatePattern0D0.Text = "0"
        '
        'StatePattern0D1
        '
        Me.StatePattern0D1.Location = New System.Drawing.Point(200, 16)
        Me.StatePattern0D1.Name = "StatePattern0D1"
        Me.StatePattern0D1.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern0D1.TabIndex = 6
        Me.StatePattern0D1.Text = "1"
        '
        'StatePattern0D2
        '
        Me.StatePattern0D2.Location = New System.Drawing.Point(168, 16)
        Me.StatePattern0D2.Name = "StatePattern0D2"
        Me.StatePattern0D2.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern0D2.TabIndex = 5
        Me.StatePattern0D2.Text = "2"
        '
        'StatePattern0D3
        '
        Me.StatePattern0D3.Location = New System.Drawing.Point(136, 16)
        Me.StatePattern0D3.Name = "StatePattern0D3"
        Me.StatePattern0D3.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern0D3.TabIndex = 4
        Me.StatePattern0D3.Text = "3"
        '
        'StatePattern0D4
        '
        Me.StatePattern0D4.Location = New System.Drawing.Point(104, 16)
        Me.StatePattern0D4.Name = "StatePattern0D4"
        Me.StatePattern0D4.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern0D4.TabIndex = 3
        Me.StatePattern0D4.Text = "4"
        '
        'StatePattern0D5
        '
        Me.StatePattern0D5.Location = New System.Drawing.Point(72, 16)
        Me.StatePattern0D5.Name = "StatePattern0D5"
        Me.StatePattern0D5.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern0D5.TabIndex = 2
        Me.StatePattern0D5.Text = "5"
        '
        'StatePattern0D6
        '
        Me.StatePattern0D6.Location = New System.Drawing.Point(40, 16)
        Me.StatePattern0D6.Name = "StatePattern0D6"
        Me.StatePattern0D6.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern0D6.TabIndex = 1
        Me.StatePattern0D6.Text = "6"
        '
        'StatePattern0D7
        '
        Me.StatePattern0D7.Location = New System.Drawing.Point(8, 16)
        Me.StatePattern0D7.Name = "StatePattern0D7"
        Me.StatePattern0D7.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern0D7.TabIndex = 0
        Me.StatePattern0D7.Text = "7"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.StateMask0D0)
        Me.GroupBox5.Controls.Add(Me.StateMask0D1)
        Me.GroupBox5.Controls.Add(Me.StateMask0D2)
        Me.GroupBox5.Controls.Add(Me.StateMask0D3)
        Me.GroupBox5.Controls.Add(Me.StateMask0D4)
        Me.GroupBox5.Controls.Add(Me.StateMask0D5)
        Me.GroupBox5.Controls.Add(Me.StateMask0D6)
        Me.GroupBox5.Controls.Add(Me.StateMask0D7)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 184)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "StateMask"
        '
        'StateMask0D0
        '
        Me.StateMask0D0.Location = New System.Drawing.Point(232, 16)
        Me.StateMask0D0.Name = "StateMask0D0"
        Me.StateMask0D0.Size = New System.Drawing.Size(32, 16)
        Me.StateMask0D0.TabIndex = 7
        Me.StateMask0D0.Text = "0"
        '
        'StateMask0D1
        '
        Me.StateMask0D1.Location = New System.Drawing.Point(200, 16)
        Me.StateMask0D1.Name = "StateMask0D1"
        Me.StateMask0D1.Size = New System.Drawing.Size(32, 16)
        Me.StateMask0D1.TabIndex = 6
        Me.StateMask0D1.Text = "1"
        '
        'StateMask0D2
        '
        Me.StateMask0D2.Location = New System.Drawing.Point(168, 16)
        Me.StateMask0D2.Name = "StateMask0D2"
        Me.StateMask0D2.Size = New System.Drawing.Size(32, 16)
        Me.StateMask0D2.TabIndex = 5
        Me.StateMask0D2.Text = "2"
        '
        'StateMask0D3
        '
        Me.StateMask0D3.Location = New System.Drawing.Point(136, 16)
        Me.StateMask0D3.Name = "StateMask0D3"
        Me.StateMask0D3.Size = New System.Drawing.Size(32, 16)
        Me.StateMask0D3.TabIndex = 4
        Me.StateMask0D3.Text = "3"
        '
        'StateMask0D4
        '
        Me.StateMask0D4.Location = New System.Drawing.Point(104, 16)
        Me.StateMask0D4.Name = "StateMask0D4"
        Me.StateMask0D4.Size = New System.Drawing.Size(32, 16)
        Me.StateMask0D4.TabIndex = 3
        Me.StateMask0D4.Text = "4"
        '
        'StateMask0D5
        '
        Me.StateMask0D5.Location = New System.Drawing.Point(72, 16)
        Me.StateMask0D5.Name = "StateMask0D5"
        Me.StateMask0D5.Size = New System.Drawing.Size(32, 16)
        Me.StateMask0D5.TabIndex = 2
        Me.StateMask0D5.Text = "5"
        '
        'StateMask0D6
        '
        Me.StateMask0D6.Location = New System.Drawing.Point(40, 16)
        Me.StateMask0D6.Name = "StateMask0D6"
        Me.StateMask0D6.Size = New System.Drawing.Size(32, 16)
        Me.StateMask0D6.TabIndex = 1
        Me.StateMask0D6.Text = "6"
        '
        'StateMask0D7
        '
        Me.StateMask0D7.Location = New System.Drawing.Point(8, 16)
        Me.StateMask0D7.Name = "StateMask0D7"
        Me.StateMask0D7.Size = New System.Drawing.Size(32, 16)
        Me.StateMask0D7.TabIndex = 0
        Me.StateMask0D7.Text = "7"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ClrPattern0D0)
        Me.GroupBox4.Controls.Add(Me.ClrPattern0D1)
        Me.GroupBox4.Controls.Add(Me.ClrPattern0D2)
        Me.GroupBox4.Controls.Add(Me.ClrPattern0D3)
        Me.GroupBox4.Controls.Add(Me.ClrPattern0D4)
        Me.GroupBox4.Controls.Add(Me.ClrPattern0D5)
        Me.GroupBox4.Controls.Add(Me.ClrPattern0D6)
        Me.GroupBox4.Controls.Add(Me.ClrPattern0D7)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 140)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "ClrPattern"
        '
        'ClrPattern0D0
        '
        Me.ClrPattern0D0.Location = New System.Drawing.Point(232, 16)
        Me.ClrPattern0D0.Name = "ClrPattern0D0"
        Me.ClrPattern0D0.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern0D0.TabIndex = 7
        Me.ClrPattern0D0.Text = "0"
        '
        'ClrPattern0D1
        '
        Me.ClrPattern0D1.Location = New System.Drawing.Point(200, 16)
        Me.ClrPattern0D1.Name = "ClrPattern0D1"
        Me.ClrPattern0D1.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern0D1.TabIndex = 6
        Me.ClrPattern0D1.Text = "1"
        '
        'ClrPattern0D2
        '
        Me.ClrPattern0D2.Location = New System.Drawing.Point(168, 16)
        Me.ClrPattern0D2.Name = "ClrPattern0D2"
        Me.ClrPattern0D2.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern0D2.TabIndex = 5
        Me.ClrPattern0D2.Text = "2"
        '
        'ClrPattern0D3
        '
        Me.ClrPattern0D3.Location = New System.Drawing.Point(136, 16)
        Me.ClrPattern0D3.Name = "ClrPattern0D3"
        Me.ClrPattern0D3.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern0D3.TabIndex = 4
        Me.ClrPattern0D3.Text = "3"
        '
        'ClrPattern0D4
        '
        Me.ClrPattern0D4.Location = New System.Drawing.Point(104, 16)
        Me.ClrPattern0D4.Name = "ClrPattern0D4"
        Me.ClrPattern0D4.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern0D4.TabIndex = 3
        Me.ClrPattern0D4.Text = "4"
        '
        'ClrPattern0D5
        '
        Me.ClrPattern0D5.Location = New System.Drawing.Point(72, 16)
        Me.ClrPattern0D5.Name = "ClrPattern0D5"
        Me.ClrPattern0D5.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern0D5.TabIndex = 2
        Me.ClrPattern0D5.Text = "5"
        '
        'ClrPattern0D6
        '
        Me.ClrPattern0D6.Location = New System.Drawing.Point(40, 16)
        Me.ClrPattern0D6.Name = "ClrPattern0D6"
        Me.ClrPattern0D6.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern0D6.TabIndex = 1
        Me.ClrPattern0D6.Text = "6"
        '
        'ClrPattern0D7
        '
        Me.ClrPattern0D7.Location = New System.Drawing.Point(8, 16)
        Me.ClrPattern0D7.Name = "ClrPattern0D7"
        Me.ClrPattern0D7.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern0D7.TabIndex = 0
        Me.ClrPattern0D7.Text = "7"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ClrMask0D0)
        Me.GroupBox3.Controls.Add(Me.ClrMask0D1)
        Me.GroupBox3.Controls.Add(Me.ClrMask0D2)
        Me.GroupBox3.Controls.Add(Me.ClrMask0D3)
        Me.GroupBox3.Controls.Add(Me.ClrMask0D4)
        Me.GroupBox3.Controls.Add(Me.ClrMask0D5)
        Me.GroupBox3.Controls.Add(Me.ClrMask0D6)
        Me.GroupBox3.Controls.Add(Me.ClrMask0D7)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 94)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "ClrMask"
        '
        'ClrMask0D0
        '
        Me.ClrMask0D0.Location = New System.Drawing.Point(232, 16)
        Me.ClrMask0D0.Name = "ClrMask0D0"
        Me.ClrMask0D0.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask0D0.TabIndex = 7
        Me.ClrMask0D0.Text = "0"
        '
        'ClrMask0D1
        '
        Me.ClrMask0D1.Location = New System.Drawing.Point(200, 16)
        Me.ClrMask0D1.Name = "ClrMask0D1"
        Me.ClrMask0D1.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask0D1.TabIndex = 6
        Me.ClrMask0D1.Text = "1"
        '
        'ClrMask0D2
        '
        Me.ClrMask0D2.Location = New System.Drawing.Point(168, 16)
        Me.ClrMask0D2.Name = "ClrMask0D2"
        Me.ClrMask0D2.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask0D2.TabIndex = 5
        Me.ClrMask0D2.Text = "2"
        '
        'ClrMask0D3
        '
        Me.ClrMask0D3.Location = New System.Drawing.Point(136, 16)
        Me.ClrMask0D3.Name = "ClrMask0D3"
        Me.ClrMask0D3.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask0D3.TabIndex = 4
        Me.ClrMask0D3.Text = "3"
        '
        'ClrMask0D4
        '
        Me.ClrMask0D4.Location = New System.Drawing.Point(104, 16)
        Me.ClrMask0D4.Name = "ClrMask0D4"
        Me.ClrMask0D4.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask0D4.TabIndex = 3
        Me.ClrMask0D4.Text = "4"
        '
        'ClrMask0D5
        '
        Me.ClrMask0D5.Location = New System.Drawing.Point(72, 16)
        Me.ClrMask0D5.Name = "ClrMask0D5"
        Me.ClrMask0D5.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask0D5.TabIndex = 2
        Me.ClrMask0D5.Text = "5"
        '
        'ClrMask0D6
        '
        Me.ClrMask0D6.Location = New System.Drawing.Point(40, 16)
        Me.ClrMask0D6.Name = "ClrMask0D6"
        Me.ClrMask0D6.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask0D6.TabIndex = 1
        Me.ClrMask0D6.Text = "6"
        '
        'ClrMask0D7
        '
        Me.ClrMask0D7.Location = New System.Drawing.Point(8, 16)
        Me.ClrMask0D7.Name = "ClrMask0D7"
        Me.ClrMask0D7.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask0D7.TabIndex = 0
        Me.ClrMask0D7.Text = "7"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SetMask0D0)
        Me.GroupBox1.Controls.Add(Me.SetMask0D1)
        Me.GroupBox1.Controls.Add(Me.SetMask0D2)
        Me.GroupBox1.Controls.Add(Me.SetMask0D3)
        Me.GroupBox1.Controls.Add(Me.SetMask0D4)
        Me.GroupBox1.Controls.Add(Me.SetMask0D5)
        Me.GroupBox1.Controls.Add(Me.SetMask0D6)
        Me.GroupBox1.Controls.Add(Me.SetMask0D7)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SetMask"
        '
        'SetMask0D0
        '
        Me.SetMask0D0.Location = New System.Drawing.Point(232, 16)
        Me.SetMask0D0.Name = "SetMask0D0"
        Me.SetMask0D0.Size = New System.Drawing.Size(32, 16)
        Me.SetMask0D0.TabIndex = 7
        Me.SetMask0D0.Text = "0"
        '
        'SetMask0D1
        '
        Me.SetMask0D1.Location = New System.Drawing.Point(200, 16)
        Me.SetMask0D1.Name = "SetMask0D1"
        Me.SetMask0D1.Size = New System.Drawing.Size(32, 16)
        Me.SetMask0D1.TabIndex = 6
        Me.SetMask0D1.Text = "1"
        '
        'SetMask0D2
        '
        Me.SetMask0D2.Location = New System.Drawing.Point(168, 16)
        Me.SetMask0D2.Name = "SetMask0D2"
        Me.SetMask0D2.Size = New System.Drawing.Size(32, 16)
        Me.SetMask0D2.TabIndex = 5
        Me.SetMask0D2.Text = "2"
        '
        'SetMask0D3
        '
        Me.SetMask0D3.Location = New System.Drawing.Point(136, 16)
        Me.SetMask0D3.Name = "SetMask0D3"
        Me.SetMask0D3.Size = New System.Drawing.Size(32, 16)
        Me.SetMask0D3.TabIndex = 4
        Me.SetMask0D3.Text = "3"
        '
        'SetMask0D4
        '
        Me.SetMask0D4.Location = New System.Drawing.Point(104, 16)
        Me.SetMask0D4.Name = "SetMask0D4"
        Me.SetMask0D4.Size = New System.Drawing.Size(32, 16)
        Me.SetMask0D4.TabIndex = 3
        Me.SetMask0D4.Text = "4"
        '
        'SetMask0D5
        '
        Me.SetMask0D5.Location = New System.Drawing.Point(72, 16)
        Me.SetMask0D5.Name = "SetMask0D5"
        Me.SetMask0D5.Size = New System.Drawing.Size(32, 16)
        Me.SetMask0D5.TabIndex = 2
        Me.SetMask0D5.Text = "5"
        '
        'SetMask0D6
        '
        Me.SetMask0D6.Location = New System.Drawing.Point(40, 16)
        Me.SetMask0D6.Name = "SetMask0D6"
        Me.SetMask0D6.Size = New System.Drawing.Size(32, 16)
        Me.SetMask0D6.TabIndex = 1
        Me.SetMask0D6.Text = "6"
        '
        'SetMask0D7
        '
        Me.SetMask0D7.Location = New System.Drawing.Point(8, 16)
        Me.SetMask0D7.Name = "SetMask0D7"
        Me.SetMask0D7.Size = New System.Drawing.Size(32, 16)
        Me.SetMask0D7.TabIndex = 0
        Me.SetMask0D7.Text = "7"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.SetPattern0D0)
        Me.GroupBox2.Controls.Add(Me.SetPattern0D1)
        Me.GroupBox2.Controls.Add(Me.SetPattern0D2)
        Me.GroupBox2.Controls.Add(Me.SetPattern0D3)
        Me.GroupBox2.Controls.Add(Me.SetPattern0D4)
        Me.GroupBox2.Controls.Add(Me.SetPattern0D5)
        Me.GroupBox2.Controls.Add(Me.SetPattern0D6)
        Me.GroupBox2.Controls.Add(Me.SetPattern0D7)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 50)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "SetPattern"
        '
        'SetPattern0D0
        '
        Me.SetPattern0D0.Location = New System.Drawing.Point(232, 16)
        Me.SetPattern0D0.Name = "SetPattern0D0"
        Me.SetPattern0D0.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern0D0.TabIndex = 7
        Me.SetPattern0D0.Text = "0"
        '
        'SetPattern0D1
        '
        Me.SetPattern0D1.Location = New System.Drawing.Point(200, 16)
        Me.SetPattern0D1.Name = "SetPattern0D1"
        Me.SetPattern0D1.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern0D1.TabIndex = 6
        Me.SetPattern0D1.Text = "1"
        '
        'SetPattern0D2
        '
        Me.SetPattern0D2.Location = New System.Drawing.Point(168, 16)
        Me.SetPattern0D2.Name = "SetPattern0D2"
        Me.SetPattern0D2.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern0D2.TabIndex = 5
        Me.SetPattern0D2.Text = "2"
        '
        'SetPattern0D3
        '
        Me.SetPattern0D3.Location = New System.Drawing.Point(136, 16)
        Me.SetPattern0D3.Name = "SetPattern0D3"
        Me.SetPattern0D3.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern0D3.TabIndex = 4
        Me.SetPattern0D3.Text = "3"
        '
        'SetPattern0D4
        '
        Me.SetPattern0D4.Location = New System.Drawing.Point(104, 16)
        Me.SetPattern0D4.Name = "SetPattern0D4"
        Me.SetPattern0D4.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern0D4.TabIndex = 3
        Me.SetPattern0D4.Text = "4"
        '
        'SetPattern0D5
        '
        Me.SetPattern0D5.Location = New System.Drawing.Point(72, 16)
        Me.SetPattern0D5.Name = "SetPattern0D5"
        Me.SetPattern0D5.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern0D5.TabIndex = 2
        Me.SetPattern0D5.Text = "5"
        '
        'SetPattern0D6
        '
        Me.SetPattern0D6.Location = New System.Drawing.Point(40, 16)
        Me.SetPattern0D6.Name = "SetPattern0D6"
        Me.SetPattern0D6.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern0D6.TabIndex = 1
        Me.SetPattern0D6.Text = "6"
        '
        'SetPattern0D7
        '
        Me.SetPattern0D7.Location = New System.Drawing.Point(8, 16)
        Me.SetPattern0D7.Name = "SetPattern0D7"
        Me.SetPattern0D7.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern0D7.TabIndex = 0
        Me.SetPattern0D7.Text = "7"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(176, 416)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Miliseconds"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Timer1)
        Me.TabPage2.Controls.Add(Me.GroupBox10)
        Me.TabPage2.Controls.Add(Me.GroupBox11)
        Me.TabPage2.Controls.Add(Me.GroupBox12)
        Me.TabPage2.Controls.Add(Me.GroupBox13)
        Me.TabPage2.Controls.Add(Me.GroupBox14)
        Me.TabPage2.Controls.Add(Me.GroupBox15)
        Me.TabPage2.Controls.Add(Me.GroupBox16)
        Me.TabPage2.Controls.Add(Me.GroupBox17)
        Me.TabPage2.Controls.Add(Me.GroupBox18)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(288, 446)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Block 1"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(168, 416)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Miliseconds"
        '
        'Timer1
        '
        Me.Timer1.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Timer1.Location = New System.Drawing.Point(96, 416)
        Me.Timer1.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.Timer1.Name = "Timer1"
        Me.Timer1.Size = New System.Drawing.Size(72, 20)
        Me.Timer1.TabIndex = 19
        Me.Timer1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.TimerFlags1D0)
        Me.GroupBox10.Controls.Add(Me.TimerFlags1D1)
        Me.GroupBox10.Controls.Add(Me.TimerFlags1D2)
        Me.GroupBox10.Controls.Add(Me.TimerFlags1D3)
        Me.GroupBox10.Controls.Add(Me.TimerFlags1D4)
        Me.GroupBox10.Controls.Add(Me.TimerFlags1D5)
        Me.GroupBox10.Controls.Add(Me.TimerFlags1D6)
        Me.GroupBox10.Controls.Add(Me.TimerFlags1D7)
        Me.GroupBox10.Location = New System.Drawing.Point(8, 360)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox10.TabIndex = 18
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "TimerFlags"
        '
        'TimerFlags1D0
        '
        Me.TimerFlags1D0.Location = New System.Drawing.Point(232, 16)
        Me.TimerFlags1D0.Name = "TimerFlags1D0"
        Me.TimerFlags1D0.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags1D0.TabIndex = 7
        Me.TimerFlags1D0.Text = "0"
        '
        'TimerFlags1D1
        '
        Me.TimerFlags1D1.Location = New System.Drawing.Point(200, 16)
        Me.TimerFlags1D1.Name = "TimerFlags1D1"
        Me.TimerFlags1D1.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags1D1.TabIndex = 6
        Me.TimerFlags1D1.Text = "1"
        '
        'TimerFlags1D2
        '
        Me.TimerFlags1D2.Location = New System.Drawing.Point(168, 16)
        Me.TimerFlags1D2.Name = "TimerFlags1D2"
        Me.TimerFlags1D2.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags1D2.TabIndex = 5
        Me.TimerFlags1D2.Text = "2"
        '
        'TimerFlags1D3
        '
        Me.TimerFlags1D3.Location = New System.Drawing.Point(136, 16)
        Me.TimerFlags1D3.Name = "TimerFlags1D3"
        Me.TimerFlags1D3.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags1D3.TabIndex = 4
        Me.TimerFlags1D3.Text = "3"
        '
        'TimerFlags1D4
        '
        Me.TimerFlags1D4.Location = New System.Drawing.Point(104, 16)
        Me.TimerFlags1D4.Name = "TimerFlags1D4"
        Me.TimerFlags1D4.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags1D4.TabIndex = 3
        Me.TimerFlags1D4.Text = "4"
        '
        'TimerFlags1D5
        '
        Me.TimerFlags1D5.Location = New System.Drawing.Point(72, 16)
        Me.TimerFlags1D5.Name = "TimerFlags1D5"
        Me.TimerFlags1D5.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags1D5.TabIndex = 2
        Me.TimerFlags1D5.Text = "5"
        '
        'TimerFlags1D6
        '
        Me.TimerFlags1D6.Location = New System.Drawing.Point(40, 16)
        Me.TimerFlags1D6.Name = "TimerFlags1D6"
        Me.TimerFlags1D6.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags1D6.TabIndex = 1
        Me.TimerFlags1D6.Text = "6"
        '
        'TimerFlags1D7
        '
        Me.TimerFlags1D7.Location = New System.Drawing.Point(8, 16)
        Me.TimerFlags1D7.Name = "TimerFlags1D7"
        Me.TimerFlags1D7.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags1D7.TabIndex = 0
        Me.TimerFlags1D7.Text = "7"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.OutStatePattern1D0)
        Me.GroupBox11.Controls.Add(Me.OutStatePattern1D1)
        Me.GroupBox11.Controls.Add(Me.OutStatePattern1D2)
        Me.GroupBox11.Controls.Add(Me.OutStatePattern1D3)
        Me.GroupBox11.Controls.Add(Me.OutStatePattern1D4)
        Me.GroupBox11.Controls.Add(Me.OutStatePattern1D5)
        Me.GroupBox11.Controls.Add(Me.OutStatePattern1D6)
        Me.GroupBox11.Controls.Add(Me.OutStatePattern1D7)
        Me.GroupBox11.Location = New System.Drawing.Point(8, 312)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox11.TabIndex = 17
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "OutStatePattern"
        '
        'OutStatePattern1D0
        '
        Me.OutStatePattern1D0.Location = New System.Drawing.Point(232, 16)
        Me.OutStatePattern1D0.Name = "OutStatePattern1D0"
        Me.OutStatePattern1D0.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern1D0.TabIndex = 7
        Me.OutStatePattern1D0.Text = "0"
        '
        'OutStatePattern1D1
        '
        Me.OutStatePattern1D1.Location = New System.Drawing.Point(200, 16)
        Me.OutStatePattern1D1.Name = "OutStatePattern1D1"
        Me.OutStatePattern1D1.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern1D1.TabIndex = 6
        Me.OutStatePattern1D1.Text = "1"
        '
        'OutStatePattern1D2
        '
        Me.OutStatePattern1D2.Location = New System.Drawing.Point(168, 16)
        Me.OutStatePattern1D2.Name = "OutStatePattern1D2"
        Me.OutStatePattern1D2.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern1D2.TabIndex = 5
        Me.OutStatePattern1D2.Text = "2"
        '
        'OutStatePattern1D3
        '
        Me.OutStatePattern1D3.Location = New System.Drawing.Point(136, 16)
        Me.OutStatePattern1D3.Name = "OutStatePattern1D3"
        Me.OutStatePattern1D3.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern1D3.TabIndex = 4
        Me.OutStatePattern1D3.Text = "3"
        '
        'OutStatePattern1D4
        '
        Me.OutStatePattern1D4.Location = New System.Drawing.Point(104, 16)
        Me.OutStatePattern1D4.Name = "OutStatePattern1D4"
        Me.OutStatePattern1D4.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern1D4.TabIndex = 3
        Me.OutStatePattern1D4.Text = "4"
        '
        'OutStatePattern1D5
        '
        Me.OutStatePattern1D5.Location = New System.Drawing.Point(72, 16)
        Me.OutStatePattern1D5.Name = "OutStatePattern1D5"
        Me.OutStatePattern1D5.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern1D5.TabIndex = 2
        Me.OutStatePattern1D5.Text = "5"
        '
        'OutStatePattern1D6
        '
        Me.OutStatePattern1D6.Location = New System.Drawing.Point(40, 16)
        Me.OutStatePattern1D6.Name = "OutStatePattern1D6"
        Me.OutStatePattern1D6.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern1D6.TabIndex = 1
        Me.OutStatePattern1D6.Text = "6"
        '
        'OutStatePattern1D7
        '
        Me.OutStatePattern1D7.Location = New System.Drawing.Point(8, 16)
        Me.OutStatePattern1D7.Name = "OutStatePattern1D7"
        Me.OutStatePattern1D7.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern1D7.TabIndex = 0
        Me.OutStatePattern1D7.Text = "7"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.OutDelayPattern1D0)
        Me.GroupBox12.Controls.Add(Me.OutDelayPattern1D1)
        Me.GroupBox12.Controls.Add(Me.OutDelayPattern1D2)
        Me.GroupBox12.Controls.Add(Me.OutDelayPattern1D3)
        Me.GroupBox12.Controls.Add(Me.OutDelayPattern1D4)
        Me.GroupBox12.Controls.Add(Me.OutDelayPattern1D5)
        Me.GroupBox12.Controls.Add(Me.OutDelayPattern1D6)
        Me.GroupBox12.Controls.Add(Me.OutDelayPattern1D7)
        Me.GroupBox12.Location = New System.Drawing.Point(8, 272)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox12.TabIndex = 16
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "OutDelayPattern"
        '
        'OutDelayPattern1D0
        '
        Me.OutDelayPattern1D0.Location = New System.Drawing.Point(232, 16)
        Me.OutDelayPattern1D0.Name = "OutDelayPattern1D0"
        Me.OutDelayPattern1D0.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern1D0.TabIndex = 7
        Me.OutDelayPattern1D0.Text = "0"
        '
        'OutDelayPattern1D1
        '
        Me.OutDelayPattern1D1.Location = New System.Drawing.Point(200, 16)
        Me.OutDelayPattern1D1.Name = "OutDelayPattern1D1"
        Me.OutDelayPattern1D1.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern1D1.TabIndex = 6
        Me.OutDelayPattern1D1.Text = "1"
        '
        'OutDelayPattern1D2
        '
        Me.OutDelayPattern1D2.Location = New System.Drawing.Point(168, 16)
        Me.OutDelayPattern1D2.Name = "OutDelayPattern1D2"
        Me.OutDelayPattern1D2.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern1D2.TabIndex = 5
        Me.OutDelayPattern1D2.Text = "2"
        '
        'OutDelayPattern1D3
        '
        Me.OutDelayPattern1D3.Location = New System.Drawing.Point(136, 16)
        Me.OutDelayPattern1D3.Name = "OutDelayPattern1D3"
        Me.OutDelayPattern1D3.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern1D3.TabIndex = 4
        Me.OutDelayPattern1D3.Text = "3"
        '
        'OutDelayPattern1D4
        '
        Me.OutDelayPattern1D4.Location = New System.Drawing.Point(104, 16)
        Me.OutDelayPattern1D4.Name = "OutDelayPattern1D4"
        Me.OutDelayPattern1D4.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern1D4.TabIndex = 3
        Me.OutDelayPattern1D4.Text = "4"
        '
        'OutDelayPattern1D5
        '
        Me.OutDelayPattern1D5.Location = New System.Drawing.Point(72, 16)
        Me.OutDelayPattern1D5.Name = "OutDelayPattern1D5"
        Me.OutDelayPattern1D5.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern1D5.TabIndex = 2
        Me.OutDelayPattern1D5.Text = "5"
        '
        'OutDelayPattern1D6
        '
        Me.OutDelayPattern1D6.Location = New System.Drawing.Point(40, 16)
        Me.OutDelayPattern1D6.Name = "OutDelayPattern1D6"
        Me.OutDelayPattern1D6.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern1D6.TabIndex = 1
        Me.OutDelayPattern1D6.Text = "6"
        '
        'OutDelayPattern1D7
        '
        Me.OutDelayPattern1D7.Location = New System.Drawing.Point(8, 16)
        Me.OutDelayPattern1D7.Name = "OutDelayPattern1D7"
        Me.OutDelayPattern1D7.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern1D7.TabIndex = 0
        Me.OutDelayPattern1D7.Text = "7"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.StatePattern1D0)
        Me.GroupBox13.Controls.Add(Me.StatePattern1D1)
        Me.GroupBox13.Controls.Add(Me.StatePattern1D2)
        Me.GroupBox13.Controls.Add(Me.StatePattern1D3)
        Me.GroupBox13.Controls.Add(Me.StatePattern1D4)
        Me.GroupBox13.Controls.Add(Me.StatePattern1D5)
        Me.GroupBox13.Controls.Add(Me.StatePattern1D6)
        Me.GroupBox13.Controls.Add(Me.StatePattern1D7)
        Me.GroupBox13.Location = New System.Drawing.Point(8, 224)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox13.TabIndex = 15
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "StatePattern"
        '
        'StatePattern1D0
        '
        Me.StatePattern1D0.Location = New System.Drawing.Point(232, 16)
        Me.StatePattern1D0.Name = "StatePattern1D0"
        Me.StatePattern1D0.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern1D0.TabIndex = 7
        Me.StatePattern1D0.Text = "0"
        '
        'StatePattern1D1
        '
        Me.StatePattern1D1.Location = New System.Drawing.Point(200, 16)
        Me.StatePattern1D1.Name = "StatePattern1D1"
        Me.StatePattern1D1.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern1D1.TabIndex = 6
        Me.StatePattern1D1.Text = "1"
        '
        'StatePattern1D2
        '
        Me.StatePattern1D2.Location = New System.Drawing.Point(168, 16)
        Me.StatePattern1D2.Name = "StatePattern1D2"
        Me.StatePattern1D2.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern1D2.TabIndex = 5
        Me.StatePattern1D2.Text = "2"
        '
        'StatePattern1D3
        '
        Me.StatePattern1D3.Location = New System.Drawing.Point(136, 16)
        Me.StatePattern1D3.Name = "StatePattern1D3"
        Me.StatePattern1D3.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern1D3.TabIndex = 4
        Me.StatePattern1D3.Text = "3"
        '
        'StatePattern1D4
        '
        Me.StatePattern1D4.Location = New System.Drawing.Point(104, 16)
        Me.StatePattern1D4.Name = "StatePattern1D4"
        Me.StatePattern1D4.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern1D4.TabIndex = 3
        Me.StatePattern1D4.Text = "4"
        '
        'StatePattern1D5
        '
        Me.StatePattern1D5.Location = New System.Drawing.Point(72, 16)
        Me.StatePattern1D5.Name = "StatePattern1D5"
        Me.StatePattern1D5.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern1D5.TabIndex = 2
        Me.StatePattern1D5.Text = "5"
        '
        'StatePattern1D6
        '
        Me.StatePattern1D6.Location = New System.Drawing.Point(40, 16)
        Me.StatePattern1D6.Name = "StatePattern1D6"
        Me.StatePattern1D6.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern1D6.TabIndex = 1
        Me.StatePattern1D6.Text = "6"
        '
        'StatePattern1D7
        '
        Me.StatePattern1D7.Location = New System.Drawing.Point(8, 16)
        Me.StatePattern1D7.Name = "StatePattern1D7"
        Me.StatePattern1D7.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern1D7.TabIndex = 0
        Me.StatePattern1D7.Text = "7"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.StateMask1D0)
        Me.GroupBox14.Controls.Add(Me.StateMask1D1)
        Me.GroupBox14.Controls.Add(Me.StateMask1D2)
        Me.GroupBox14.Controls.Add(Me.StateMask1D3)
        Me.GroupBox14.Controls.Add(Me.StateMask1D4)
        Me.GroupBox14.Controls.Add(Me.StateMask1D5)
        Me.GroupBox14.Controls.Add(Me.StateMask1D6)
        Me.GroupBox14.Controls.Add(Me.StateMask1D7)
        Me.GroupBox14.Location = New System.Drawing.Point(8, 184)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox14.TabIndex = 14
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "StateMask"
        '
        'StateMask1D0
        '
        Me.StateMask1D0.Location = New System.Drawing.Point(232, 16)
        Me.StateMask1D0.Name = "StateMask1D0"
        Me.StateMask1D0.Size = New System.Drawing.Size(32, 16)
        Me.StateMask1D0.TabIndex = 7
        Me.StateMask1D0.Text = "0"
        '
        'StateMask1D1
        '
        Me.StateMask1D1.Location = New System.Drawing.Point(200, 16)
        Me.StateMask1D1.Name = "StateMask1D1"
        Me.StateMask1D1.Size = New System.Drawing.Size(32, 16)
        Me.StateMask1D1.TabIndex = 6
        Me.StateMask1D1.Text = "1"
        '
        'StateMask1D2
        '
        Me.StateMask1D2.Location = New System.Drawing.Point(168, 16)
        Me.StateMask1D2.Name = "StateMask1D2"
        Me.StateMask1D2.Size = New System.Drawing.Size(32, 16)
        Me.StateMask1D2.TabIndex = 5
        Me.StateMask1D2.Text = "2"
        '
        'StateMask1D3
        '
        Me.StateMask1D3.Location = New System.Drawing.Point(136, 16)
        Me.StateMask1D3.Name = "StateMask1D3"
        Me.StateMask1D3.Size = New System.Drawing.Size(32, 16)
        Me.StateMask1D3.TabIndex = 4
        Me.StateMask1D3.Text = "3"
        '
        'StateMask1D4
        '
        Me.StateMask1D4.Location = New System.Drawing.Point(104, 16)
        Me.StateMask1D4.Name = "StateMask1D4"
        Me.StateMask1D4.Size = New System.Drawing.Size(32, 16)
        Me.StateMask1D4.TabIndex = 3
        Me.StateMask1D4.Text = "4"
        '
        'StateMask1D5
        '
        Me.StateMask1D5.Location = New System.Drawing.Point(72, 16)
        Me.StateMask1D5.Name = "StateMask1D5"
        Me.StateMask1D5.Size = New System.Drawing.Size(32, 16)
        Me.StateMask1D5.TabIndex = 2
        Me.StateMask1D5.Text = "5"
        '
        'StateMask1D6
        '
        Me.StateMask1D6.Location = New System.Drawing.Point(40, 16)
        Me.StateMask1D6.Name = "StateMask1D6"
        Me.StateMask1D6.Size = New System.Drawing.Size(32, 16)
        Me.StateMask1D6.TabIndex = 1
        Me.StateMask1D6.Text = "6"
        '
        'StateMask1D7
        '
        Me.StateMask1D7.Location = New System.Drawing.Point(8, 16)
        Me.StateMask1D7.Name = "StateMask1D7"
        Me.StateMask1D7.Size = New System.Drawing.Size(32, 16)
        Me.StateMask1D7.TabIndex = 0
        Me.StateMask1D7.Text = "7"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.ClrPattern1D0)
        Me.GroupBox15.Controls.Add(Me.ClrPattern1D1)
        Me.GroupBox15.Controls.Add(Me.ClrPattern1D2)
        Me.GroupBox15.Controls.Add(Me.ClrPattern1D3)
        Me.GroupBox15.Controls.Add(Me.ClrPattern1D4)
        Me.GroupBox15.Controls.Add(Me.ClrPattern1D5)
        Me.GroupBox15.Controls.Add(Me.ClrPattern1D6)
        Me.GroupBox15.Controls.Add(Me.ClrPattern1D7)
        Me.GroupBox15.Location = New System.Drawing.Point(8, 140)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox15.TabIndex = 13
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "ClrPattern"
        '
        'ClrPattern1D0
        '
        Me.ClrPattern1D0.Location = New System.Drawing.Point(232, 16)
        Me.ClrPattern1D0.Name = "ClrPattern1D0"
        Me.ClrPattern1D0.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern1D0.TabIndex = 7
        Me.ClrPattern1D0.Text = "0"
        '
        'ClrPattern1D1
        '
        Me.ClrPattern1D1.Location = New System.Drawing.Point(200, 16)
        Me.ClrPattern1D1.Name = "ClrPattern1D1"
        Me.ClrPattern1D1.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern1D1.TabIndex = 6
        Me.ClrPattern1D1.Text = "1"
        '
        'ClrPattern1D2
        '
        Me.ClrPattern1D2.Location = New System.Drawing.Point(168, 16)
        Me.ClrPattern1D2.Name = "ClrPattern1D2"
        Me.ClrPattern1D2.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern1D2.TabIndex = 5
        Me.ClrPattern1D2.Text = "2"
        '
        'ClrPattern1D3
        '
        Me.ClrPattern1D3.Location = New System.Drawing.Point(136, 16)
        Me.ClrPattern1D3.Name = "ClrPattern1D3"
        Me.ClrPattern1D3.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern1D3.TabIndex = 4
        Me.ClrPattern1D3.Text = "3"
        '
        'ClrPattern1D4
        '
        Me.ClrPattern1D4.Location = New System.Drawing.Point(104, 16)
        Me.ClrPattern1D4.Name = "ClrPattern1D4"
        Me.ClrPattern1D4.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern1D4.TabIndex = 3
        Me.ClrPattern1D4.Text = "4"
        '
        'ClrPattern1D5
        '
        Me.ClrPattern1D5.Location = New System.Drawing.Point(72, 16)
        Me.ClrPattern1D5.Name = "ClrPattern1D5"
        Me.ClrPattern1D5.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern1D5.TabIndex = 2
        Me.ClrPattern1D5.Text = "5"
        '
        'ClrPattern1D6
        '
        Me.ClrPattern1D6.Location = New System.Drawing.Point(40, 16)
        Me.ClrPattern1D6.Name = "ClrPattern1D6"
        Me.ClrPattern1D6.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern1D6.TabIndex = 1
        Me.ClrPattern1D6.Text = "6"
        '
        'ClrPattern1D7
        '
        Me.ClrPattern1D7.Location = New System.Drawing.Point(8, 16)
        Me.ClrPattern1D7.Name = "ClrPattern1D7"
        Me.ClrPattern1D7.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern1D7.TabIndex = 0
        Me.ClrPattern1D7.Text = "7"
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.ClrMask1D0)
        Me.GroupBox16.Controls.Add(Me.ClrMask1D1)
        Me.GroupBox16.Controls.Add(Me.ClrMask1D2)
        Me.GroupBox16.Controls.Add(Me.ClrMask1D3)
        Me.GroupBox16.Controls.Add(Me.ClrMask1D4)
        Me.GroupBox16.Controls.Add(Me.ClrMask1D5)
        Me.GroupBox16.Controls.Add(Me.ClrMask1D6)
        Me.GroupBox16.Controls.Add(Me.ClrMask1D7)
        Me.GroupBox16.Location = New System.Drawing.Point(8, 94)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox16.TabIndex = 12
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "ClrMask"
        '
        'ClrMask1D0
        '
        Me.ClrMask1D0.Location = New System.Drawing.Point(232, 16)
        Me.ClrMask1D0.Name = "ClrMask1D0"
        Me.ClrMask1D0.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask1D0.TabIndex = 7
        Me.ClrMask1D0.Text = "0"
        '
        'ClrMask1D1
        '
        Me.ClrMask1D1.Location = New System.Drawing.Point(200, 16)
        Me.ClrMask1D1.Name = "ClrMask1D1"
        Me.ClrMask1D1.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask1D1.TabIndex = 6
        Me.ClrMask1D1.Text = "1"
        '
        'ClrMask1D2
        '
        Me.ClrMask1D2.Location = New System.Drawing.Point(168, 16)
        Me.ClrMask1D2.Name = "ClrMask1D2"
        Me.ClrMask1D2.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask1D2.TabIndex = 5
        Me.ClrMask1D2.Text = "2"
        '
        'ClrMask1D3
        '
        Me.ClrMask1D3.Location = New System.Drawing.Point(136, 16)
        Me.ClrMask1D3.Name = "ClrMask1D3"
        Me.ClrMask1D3.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask1D3.TabIndex = 4
        Me.ClrMask1D3.Text = "3"
        '
        'ClrMask1D4
        '
        Me.ClrMask1D4.Location = New System.Drawing.Point(104, 16)
        Me.ClrMask1D4.Name = "ClrMask1D4"
        Me.ClrMask1D4.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask1D4.TabIndex = 3
        Me.ClrMask1D4.Text = "4"
        '
        'ClrMask1D5
        '
        Me.ClrMask1D5.Location = New System.Drawing.Point(72, 16)
        Me.ClrMask1D5.Name = "ClrMask1D5"
        Me.ClrMask1D5.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask1D5.TabIndex = 2
        Me.ClrMask1D5.Text = "5"
        '
        'ClrMask1D6
        '
        Me.ClrMask1D6.Location = New System.Drawing.Point(40, 16)
        Me.ClrMask1D6.Name = "ClrMask1D6"
        Me.ClrMask1D6.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask1D6.TabIndex = 1
        Me.ClrMask1D6.Text = "6"
        '
        'ClrMask1D7
        '
        Me.ClrMask1D7.Location = New System.Drawing.Point(8, 16)
        Me.ClrMask1D7.Name = "ClrMask1D7"
        Me.ClrMask1D7.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask1D7.TabIndex = 0
        Me.ClrMask1D7.Text = "7"
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.SetMask1D0)
        Me.GroupBox17.Controls.Add(Me.SetMask1D1)
        Me.GroupBox17.Controls.Add(Me.SetMask1D2)
        Me.GroupBox17.Controls.Add(Me.SetMask1D3)
        Me.GroupBox17.Controls.Add(Me.SetMask1D4)
        Me.GroupBox17.Controls.Add(Me.SetMask1D5)
        Me.GroupBox17.Controls.Add(Me.SetMask1D6)
        Me.GroupBox17.Controls.Add(Me.SetMask1D7)
        Me.GroupBox17.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox17.TabIndex = 10
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "SetMask"
        '
        'SetMask1D0
        '
        Me.SetMask1D0.Location = New System.Drawing.Point(232, 16)
        Me.SetMask1D0.Name = "SetMask1D0"
        Me.SetMask1D0.Size = New System.Drawing.Size(32, 16)
        Me.SetMask1D0.TabIndex = 7
        Me.SetMask1D0.Text = "0"
        '
        'SetMask1D1
        '
        Me.SetMask1D1.Location = New System.Drawing.Point(200, 16)
        Me.SetMask1D1.Name = "SetMask1D1"
        Me.SetMask1D1.Size = New System.Drawing.Size(32, 16)
        Me.SetMask1D1.TabIndex = 6
        Me.SetMask1D1.Text = "1"
        '
        'SetMask1D2
        '
        Me.SetMask1D2.Location = New System.Drawing.Point(168, 16)
        Me.SetMask1D2.Name = "SetMask1D2"
        Me.SetMask1D2.Size = New System.Drawing.Size(32, 16)
        Me.SetMask1D2.TabIndex = 5
        Me.SetMask1D2.Text = "2"
        '
        'SetMask1D3
        '
        Me.SetMask1D3.Location = New System.Drawing.Point(136, 16)
        Me.SetMask1D3.Name = "SetMask1D3"
        Me.SetMask1D3.Size = New System.Drawing.Size(32, 16)
        Me.SetMask1D3.TabIndex = 4
        Me.SetMask1D3.Text = "3"
        '
        'SetMask1D4
        '
        Me.SetMask1D4.Location = New System.Drawing.Point(104, 16)
        Me.SetMask1D4.Name = "SetMask1D4"
        Me.SetMask1D4.Size = New System.Drawing.Size(32, 16)
        Me.SetMask1D4.TabIndex = 3
        Me.SetMask1D4.Text = "4"
        '
        'SetMask1D5
        '
        Me.SetMask1D5.Location = New System.Drawing.Point(72, 16)
        Me.SetMask1D5.Name = "SetMask1D5"
        Me.SetMask1D5.Size = New System.Drawing.Size(32, 16)
        Me.SetMask1D5.TabIndex = 2
        Me.SetMask1D5.Text = "5"
        '
        'SetMask1D6
        '
        Me.SetMask1D6.Location = New System.Drawing.Point(40, 16)
        Me.SetMask1D6.Name = "SetMask1D6"
        Me.SetMask1D6.Size = New System.Drawing.Size(32, 16)
        Me.SetMask1D6.TabIndex = 1
        Me.SetMask1D6.Text = "6"
        '
        'SetMask1D7
        '
        Me.SetMask1D7.Location = New System.Drawing.Point(8, 16)
        Me.SetMask1D7.Name = "SetMask1D7"
        Me.SetMask1D7.Size = New System.Drawing.Size(32, 16)
        Me.SetMask1D7.TabIndex = 0
        Me.SetMask1D7.Text = "7"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.SetPattern1D0)
        Me.GroupBox18.Controls.Add(Me.SetPattern1D1)
        Me.GroupBox18.Controls.Add(Me.SetPattern1D2)
        Me.GroupBox18.Controls.Add(Me.SetPattern1D3)
        Me.GroupBox18.Controls.Add(Me.SetPattern1D4)
        Me.GroupBox18.Controls.Add(Me.SetPattern1D5)
        Me.GroupBox18.Controls.Add(Me.SetPattern1D6)
        Me.GroupBox18.Controls.Add(Me.SetPattern1D7)
        Me.GroupBox18.Location = New System.Drawing.Point(8, 50)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox18.TabIndex = 11
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "SetPattern"
        '
        'SetPattern1D0
        '
        Me.SetPattern1D0.Location = New System.Drawing.Point(232, 16)
        Me.SetPattern1D0.Name = "SetPattern1D0"
        Me.SetPattern1D0.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern1D0.TabIndex = 7
        Me.SetPattern1D0.Text = "0"
        '
        'SetPattern1D1
        '
        Me.SetPattern1D1.Location = New System.Drawing.Point(200, 16)
        Me.SetPattern1D1.Name = "SetPattern1D1"
        Me.SetPattern1D1.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern1D1.TabIndex = 6
        Me.SetPattern1D1.Text = "1"
        '
        'SetPattern1D2
        '
        Me.SetPattern1D2.Location = New System.Drawing.Point(168, 16)
        Me.SetPattern1D2.Name = "SetPattern1D2"
        Me.SetPattern1D2.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern1D2.TabIndex = 5
        Me.SetPattern1D2.Text = "2"
        '
        'SetPattern1D3
        '
        Me.SetPattern1D3.Location = New System.Drawing.Point(136, 16)
        Me.SetPattern1D3.Name = "SetPattern1D3"
        Me.SetPattern1D3.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern1D3.TabIndex = 4
        Me.SetPattern1D3.Text = "3"
        '
        'SetPattern1D4
        '
        Me.SetPattern1D4.Location = New System.Drawing.Point(104, 16)
        Me.SetPattern1D4.Name = "SetPattern1D4"
        Me.SetPattern1D4.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern1D4.TabIndex = 3
        Me.SetPattern1D4.Text = "4"
        '
        'SetPattern1D5
        '
        Me.SetPattern1D5.Location = New System.Drawing.Point(72, 16)
        Me.SetPattern1D5.Name = "SetPattern1D5"
        Me.SetPattern1D5.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern1D5.TabIndex = 2
        Me.SetPattern1D5.Text = "5"
        '
        'SetPattern1D6
        '
        Me.SetPattern1D6.Location = New System.Drawing.Point(40, 16)
        Me.SetPattern1D6.Name = "SetPattern1D6"
        Me.SetPattern1D6.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern1D6.TabIndex = 1
        Me.SetPattern1D6.Text = "6"
        '
        'SetPattern1D7
        '
        Me.SetPattern1D7.Location = New System.Drawing.Point(8, 16)
        Me.SetPattern1D7.Name = "SetPattern1D7"
        Me.SetPattern1D7.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern1D7.TabIndex = 0
        Me.SetPattern1D7.Text = "7"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Timer2)
        Me.TabPage3.Controls.Add(Me.GroupBox19)
        Me.TabPage3.Controls.Add(Me.GroupBox20)
        Me.TabPage3.Controls.Add(Me.GroupBox21)
        Me.TabPage3.Controls.Add(Me.GroupBox22)
        Me.TabPage3.Controls.Add(Me.GroupBox23)
        Me.TabPage3.Controls.Add(Me.GroupBox24)
        Me.TabPage3.Controls.Add(Me.GroupBox25)
        Me.TabPage3.Controls.Add(Me.GroupBox26)
        Me.TabPage3.Controls.Add(Me.GroupBox27)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(288, 446)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Block 2"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(168, 416)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 16)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Miliseconds"
        '
        'Timer2
        '
        Me.Timer2.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Timer2.Location = New System.Drawing.Point(96, 416)
        Me.Timer2.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.Timer2.Name = "Timer2"
        Me.Timer2.Size = New System.Drawing.Size(72, 20)
        Me.Timer2.TabIndex = 19
        Me.Timer2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.TimerFlags2D0)
        Me.GroupBox19.Controls.Add(Me.TimerFlags2D1)
        Me.GroupBox19.Controls.Add(Me.TimerFlags2D2)
        Me.GroupBox19.Controls.Add(Me.TimerFlags2D3)
        Me.GroupBox19.Controls.Add(Me.TimerFlags2D4)
        Me.GroupBox19.Controls.Add(Me.TimerFlags2D5)
        Me.GroupBox19.Controls.Add(Me.TimerFlags2D6)
        Me.GroupBox19.Controls.Add(Me.TimerFlags2D7)
        Me.GroupBox19.Location = New System.Drawing.Point(8, 360)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox19.TabIndex = 18
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "TimerFlags"
        '
        'TimerFlags2D0
        '
        Me.TimerFlags2D0.Location = New System.Drawing.Point(232, 16)
        Me.TimerFlags2D0.Name = "TimerFlags2D0"
        Me.TimerFlags2D0.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags2D0.TabIndex = 7
        Me.TimerFlags2D0.Text = "0"
        '
        'TimerFlags2D1
        '
        Me.TimerFlags2D1.Location = New System.Drawing.Point(200, 16)
        Me.TimerFlags2D1.Name = "TimerFlags2D1"
        Me.TimerFlags2D1.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags2D1.TabIndex = 6
        Me.TimerFlags2D1.Text = "1"
        '
        'TimerFlags2D2
        '
        Me.TimerFlags2D2.Location = New System.Drawing.Point(168, 16)
        Me.TimerFlags2D2.Name = "TimerFlags2D2"
        Me.TimerFlags2D2.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags2D2.TabIndex = 5
        Me.TimerFlags2D2.Text = "2"
        '
        'TimerFlags2D3
        '
        Me.TimerFlags2D3.Location = New System.Drawing.Point(136, 16)
        Me.TimerFlags2D3.Name = "TimerFlags2D3"
        Me.TimerFlags2D3.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags2D3.TabIndex = 4
        Me.TimerFlags2D3.Text = "3"
        '
        'TimerFlags2D4
        '
        Me.TimerFlags2D4.Location = New System.Drawing.Point(104, 16)
        Me.TimerFlags2D4.Name = "TimerFlags2D4"
        Me.TimerFlags2D4.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags2D4.TabIndex = 3
        Me.TimerFlags2D4.Text = "4"
        '
        'TimerFlags2D5
        '
        Me.TimerFlags2D5.Location = New System.Drawing.Point(72, 16)
        Me.TimerFlags2D5.Name = "TimerFlags2D5"
        Me.TimerFlags2D5.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags2D5.TabIndex = 2
        Me.TimerFlags2D5.Text = "5"
        '
        'TimerFlags2D6
        '
        Me.TimerFlags2D6.Location = New System.Drawing.Point(40, 16)
        Me.TimerFlags2D6.Name = "TimerFlags2D6"
        Me.TimerFlags2D6.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags2D6.TabIndex = 1
        Me.TimerFlags2D6.Text = "6"
        '
        'TimerFlags2D7
        '
        Me.TimerFlags2D7.Location = New System.Drawing.Point(8, 16)
        Me.TimerFlags2D7.Name = "TimerFlags2D7"
        Me.TimerFlags2D7.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags2D7.TabIndex = 0
        Me.TimerFlags2D7.Text = "7"
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.OutStatePattern2D0)
        Me.GroupBox20.Controls.Add(Me.OutStatePattern2D1)
        Me.GroupBox20.Controls.Add(Me.OutStatePattern2D2)
        Me.GroupBox20.Controls.Add(Me.OutStatePattern2D3)
        Me.GroupBox20.Controls.Add(Me.OutStatePattern2D4)
        Me.GroupBox20.Controls.Add(Me.OutStatePattern2D5)
        Me.GroupBox20.Controls.Add(Me.OutStatePattern2D6)
        Me.GroupBox20.Controls.Add(Me.OutStatePattern2D7)
        Me.GroupBox20.Location = New System.Drawing.Point(8, 312)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox20.TabIndex = 17
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "OutStatePattern"
        '
        'OutStatePattern2D0
        '
        Me.OutStatePattern2D0.Location = New System.Drawing.Point(232, 16)
        Me.OutStatePattern2D0.Name = "OutStatePattern2D0"
        Me.OutStatePattern2D0.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern2D0.TabIndex = 7
        Me.OutStatePattern2D0.Text = "0"
        '
        'OutStatePattern2D1
        '
        Me.OutStatePattern2D1.Location = New System.Drawing.Point(200, 16)
        Me.OutStatePattern2D1.Name = "OutStatePattern2D1"
        Me.OutStatePattern2D1.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern2D1.TabIndex = 6
        Me.OutStatePattern2D1.Text = "1"
        '
        'OutStatePattern2D2
        '
        Me.OutStatePattern2D2.Location = New System.Drawing.Point(168, 16)
        Me.OutStatePattern2D2.Name = "OutStatePattern2D2"
        Me.OutStatePattern2D2.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern2D2.TabIndex = 5
        Me.OutStatePattern2D2.Text = "2"
        '
        'OutStatePattern2D3
        '
        Me.OutStatePattern2D3.Location = New System.Drawing.Point(136, 16)
        Me.OutStatePattern2D3.Name = "OutStatePattern2D3"
        Me.OutStatePattern2D3.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern2D3.TabIndex = 4
        Me.OutStatePattern2D3.Text = "3"
        '
        'OutStatePattern2D4
        '
        Me.OutStatePattern2D4.Location = New System.Drawing.Point(104, 16)
        Me.OutStatePattern2D4.Name = "OutStatePattern2D4"
        Me.OutStatePattern2D4.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern2D4.TabIndex = 3
        Me.OutStatePattern2D4.Text = "4"
        '
        'OutStatePattern2D5
        '
        Me.OutStatePattern2D5.Location = New System.Drawing.Point(72, 16)
        Me.OutStatePattern2D5.Name = "OutStatePattern2D5"
        Me.OutStatePattern2D5.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern2D5.TabIndex = 2
        Me.OutStatePattern2D5.Text = "5"
        '
        'OutStatePattern2D6
        '
        Me.OutStatePattern2D6.Location = New System.Drawing.Point(40, 16)
        Me.OutStatePattern2D6.Name = "OutStatePattern2D6"
        Me.OutStatePattern2D6.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern2D6.TabIndex = 1
        Me.OutStatePattern2D6.Text = "6"
        '
        'OutStatePattern2D7
        '
        Me.OutStatePattern2D7.Location = New System.Drawing.Point(8, 16)
        Me.OutStatePattern2D7.Name = "OutStatePattern2D7"
        Me.OutStatePattern2D7.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern2D7.TabIndex = 0
        Me.OutStatePattern2D7.Text = "7"
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.OutDelayPattern2D0)
        Me.GroupBox21.Controls.Add(Me.OutDelayPattern2D1)
        Me.GroupBox21.Controls.Add(Me.OutDelayPattern2D2)
        Me.GroupBox21.Controls.Add(Me.OutDelayPattern2D3)
        Me.GroupBox21.Controls.Add(Me.OutDelayPattern2D4)
        Me.GroupBox21.Controls.Add(Me.OutDelayPattern2D5)
        Me.GroupBox21.Controls.Add(Me.OutDelayPattern2D6)
        Me.GroupBox21.Controls.Add(Me.OutDelayPattern2D7)
        Me.GroupBox21.Location = New System.Drawing.Point(8, 272)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox21.TabIndex = 16
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "OutDelayPattern"
        '
        'OutDelayPattern2D0
        '
        Me.OutDelayPattern2D0.Location = New System.Drawing.Point(232, 16)
        Me.OutDelayPattern2D0.Name = "OutDelayPattern2D0"
        Me.OutDelayPattern2D0.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern2D0.TabIndex = 7
        Me.OutDelayPattern2D0.Text = "0"
        '
        'OutDelayPattern2D1
        '
        Me.OutDelayPattern2D1.Location = New System.Drawing.Point(200, 16)
        Me.OutDelayPattern2D1.Name = "OutDelayPattern2D1"
        Me.OutDelayPattern2D1.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern2D1.TabIndex = 6
        Me.OutDelayPattern2D1.Text = "1"
        '
        'OutDelayPattern2D2
        '
        Me.OutDelayPattern2D2.Location = New System.Drawing.Point(168, 16)
        Me.OutDelayPattern2D2.Name = "OutDelayPattern2D2"
        Me.OutDelayPattern2D2.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern2D2.TabIndex = 5
        Me.OutDelayPattern2D2.Text = "2"
        '
        'OutDelayPattern2D3
        '
        Me.OutDelayPattern2D3.Location = New System.Drawing.Point(136, 16)
        Me.OutDelayPattern2D3.Name = "OutDelayPattern2D3"
        Me.OutDelayPattern2D3.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern2D3.TabIndex = 4
        Me.OutDelayPattern2D3.Text = "3"
        '
        'OutDelayPattern2D4
        '
        Me.OutDelayPattern2D4.Location = New System.Drawing.Point(104, 16)
        Me.OutDelayPattern2D4.Name = "OutDelayPattern2D4"
        Me.OutDelayPattern2D4.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern2D4.TabIndex = 3
        Me.OutDelayPattern2D4.Text = "4"
        '
        'OutDelayPattern2D5
        '
        Me.OutDelayPattern2D5.Location = New System.Drawing.Point(72, 16)
        Me.OutDelayPattern2D5.Name = "OutDelayPattern2D5"
        Me.OutDelayPattern2D5.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern2D5.TabIndex = 2
        Me.OutDelayPattern2D5.Text = "5"
        '
        'OutDelayPattern2D6
        '
        Me.OutDelayPattern2D6.Location = New System.Drawing.Point(40, 16)
        Me.OutDelayPattern2D6.Name = "OutDelayPattern2D6"
        Me.OutDelayPattern2D6.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern2D6.TabIndex = 1
        Me.OutDelayPattern2D6.Text = "6"
        '
        'OutDelayPattern2D7
        '
        Me.OutDelayPattern2D7.Location = New System.Drawing.Point(8, 16)
        Me.OutDelayPattern2D7.Name = "OutDelayPattern2D7"
        Me.OutDelayPattern2D7.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern2D7.TabIndex = 0
        Me.OutDelayPattern2D7.Text = "7"
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.StatePattern2D0)
        Me.GroupBox22.Controls.Add(Me.StatePattern2D1)
        Me.GroupBox22.Controls.Add(Me.StatePattern2D2)
        Me.GroupBox22.Controls.Add(Me.StatePattern2D3)
        Me.GroupBox22.Controls.Add(Me.StatePattern2D4)
        Me.GroupBox22.Controls.Add(Me.StatePattern2D5)
        Me.GroupBox22.Controls.Add(Me.StatePattern2D6)
        Me.GroupBox22.Controls.Add(Me.StatePattern2D7)
        Me.GroupBox22.Location = New System.Drawing.Point(8, 224)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox22.TabIndex = 15
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "StatePattern"
        '
        'StatePattern2D0
        '
        Me.StatePattern2D0.Location = New System.Drawing.Point(232, 16)
        Me.StatePattern2D0.Name = "StatePattern2D0"
        Me.StatePattern2D0.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern2D0.TabIndex = 7
        Me.StatePattern2D0.Text = "0"
        '
        'StatePattern2D1
        '
        Me.StatePattern2D1.Location = New System.Drawing.Point(200, 16)
        Me.StatePattern2D1.Name = "StatePattern2D1"
        Me.StatePattern2D1.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern2D1.TabIndex = 6
        Me.StatePattern2D1.Text = "1"
        '
        'StatePattern2D2
        '
        Me.StatePattern2D2.Location = New System.Drawing.Point(168, 16)
        Me.StatePattern2D2.Name = "StatePattern2D2"
        Me.StatePattern2D2.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern2D2.TabIndex = 5
        Me.StatePattern2D2.Text = "2"
        '
        'StatePattern2D3
        '
        Me.StatePattern2D3.Location = New System.Drawing.Point(136, 16)
        Me.StatePattern2D3.Name = "StatePattern2D3"
        Me.StatePattern2D3.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern2D3.TabIndex = 4
        Me.StatePattern2D3.Text = "3"
        '
        'StatePattern2D4
        '
        Me.StatePattern2D4.Location = New System.Drawing.Point(104, 16)
        Me.StatePattern2D4.Name = "StatePattern2D4"
        Me.StatePattern2D4.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern2D4.TabIndex = 3
        Me.StatePattern2D4.Text = "4"
        '
        'StatePattern2D5
        '
        Me.StatePattern2D5.Location = New System.Drawing.Point(72, 16)
        Me.StatePattern2D5.Name = "StatePattern2D5"
        Me.StatePattern2D5.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern2D5.TabIndex = 2
        Me.StatePattern2D5.Text = "5"
        '
        'StatePattern2D6
        '
        Me.StatePattern2D6.Location = New System.Drawing.Point(40, 16)
        Me.StatePattern2D6.Name = "StatePattern2D6"
        Me.StatePattern2D6.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern2D6.TabIndex = 1
        Me.StatePattern2D6.Text = "6"
        '
        'StatePattern2D7
        '
        Me.StatePattern2D7.Location = New System.Drawing.Point(8, 16)
        Me.StatePattern2D7.Name = "StatePattern2D7"
        Me.StatePattern2D7.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern2D7.TabIndex = 0
        Me.StatePattern2D7.Text = "7"
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.StateMask2D0)
        Me.GroupBox23.Controls.Add(Me.StateMask2D1)
        Me.GroupBox23.Controls.Add(Me.StateMask2D2)
        Me.GroupBox23.Controls.Add(Me.StateMask2D3)
        Me.GroupBox23.Controls.Add(Me.StateMask2D4)
        Me.GroupBox23.Controls.Add(Me.StateMask2D5)
        Me.GroupBox23.Controls.Add(Me.StateMask2D6)
        Me.GroupBox23.Controls.Add(Me.StateMask2D7)
        Me.GroupBox23.Location = New System.Drawing.Point(8, 184)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox23.TabIndex = 14
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "StateMask"
        '
        'StateMask2D0
        '
        Me.StateMask2D0.Location = New System.Drawing.Point(232, 16)
        Me.StateMask2D0.Name = "StateMask2D0"
        Me.StateMask2D0.Size = New System.Drawing.Size(32, 16)
        Me.StateMask2D0.TabIndex = 7
        Me.StateMask2D0.Text = "0"
        '
        'StateMask2D1
        '
        Me.StateMask2D1.Location = New System.Drawing.Point(200, 16)
        Me.StateMask2D1.Name = "StateMask2D1"
        Me.StateMask2D1.Size = New System.Drawing.Size(32, 16)
        Me.StateMask2D1.TabIndex = 6
        Me.StateMask2D1.Text = "1"
        '
        'StateMask2D2
        '
        Me.StateMask2D2.Location = New System.Drawing.Point(168, 16)
        Me.StateMask2D2.Name = "StateMask2D2"
        Me.StateMask2D2.Size = New System.Drawing.Size(32, 16)
        Me.StateMask2D2.TabIndex = 5
        Me.StateMask2D2.Text = "2"
        '
        'StateMask2D3
        '
        Me.StateMask2D3.Location = New System.Drawing.Point(136, 16)
        Me.StateMask2D3.Name = "StateMask2D3"
        Me.StateMask2D3.Size = New System.Drawing.Size(32, 16)
        Me.StateMask2D3.TabIndex = 4
        Me.StateMask2D3.Text = "3"
        '
        'StateMask2D4
        '
        Me.StateMask2D4.Location = New System.Drawing.Point(104, 16)
        Me.StateMask2D4.Name = "StateMask2D4"
        Me.StateMask2D4.Size = New System.Drawing.Size(32, 16)
        Me.StateMask2D4.TabIndex = 3
        Me.StateMask2D4.Text = "4"
        '
        'StateMask2D5
        '
        Me.StateMask2D5.Location = New System.Drawing.Point(72, 16)
        Me.StateMask2D5.Name = "StateMask2D5"
        Me.StateMask2D5.Size = New System.Drawing.Size(32, 16)
        Me.StateMask2D5.TabIndex = 2
        Me.StateMask2D5.Text = "5"
        '
        'StateMask2D6
        '
        Me.StateMask2D6.Location = New System.Drawing.Point(40, 16)
        Me.StateMask2D6.Name = "StateMask2D6"
        Me.StateMask2D6.Size = New System.Drawing.Size(32, 16)
        Me.StateMask2D6.TabIndex = 1
        Me.StateMask2D6.Text = "6"
        '
        'StateMask2D7
        '
        Me.StateMask2D7.Location = New System.Drawing.Point(8, 16)
        Me.StateMask2D7.Name = "StateMask2D7"
        Me.StateMask2D7.Size = New System.Drawing.Size(32, 16)
        Me.StateMask2D7.TabIndex = 0
        Me.StateMask2D7.Text = "7"
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.ClrPattern2D0)
        Me.GroupBox24.Controls.Add(Me.ClrPattern2D1)
        Me.GroupBox24.Controls.Add(Me.ClrPattern2D2)
        Me.GroupBox24.Controls.Add(Me.ClrPattern2D3)
        Me.GroupBox24.Controls.Add(Me.ClrPattern2D4)
        Me.GroupBox24.Controls.Add(Me.ClrPattern2D5)
        Me.GroupBox24.Controls.Add(Me.ClrPattern2D6)
        Me.GroupBox24.Controls.Add(Me.ClrPattern2D7)
        Me.GroupBox24.Location = New System.Drawing.Point(8, 140)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox24.TabIndex = 13
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "ClrPattern"
        '
        'ClrPattern2D0
        '
        Me.ClrPattern2D0.Location = New System.Drawing.Point(232, 16)
        Me.ClrPattern2D0.Name = "ClrPattern2D0"
        Me.ClrPattern2D0.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern2D0.TabIndex = 7
        Me.ClrPattern2D0.Text = "0"
        '
        'ClrPattern2D1
        '
        Me.ClrPattern2D1.Location = New System.Drawing.Point(200, 16)
        Me.ClrPattern2D1.Name = "ClrPattern2D1"
        Me.ClrPattern2D1.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern2D1.TabIndex = 6
        Me.ClrPattern2D1.Text = "1"
        '
        'ClrPattern2D2
        '
        Me.ClrPattern2D2.Location = New System.Drawing.Point(168, 16)
        Me.ClrPattern2D2.Name = "ClrPattern2D2"
        Me.ClrPattern2D2.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern2D2.TabIndex = 5
        Me.ClrPattern2D2.Text = "2"
        '
        'ClrPattern2D3
        '
        Me.ClrPattern2D3.Location = New System.Drawing.Point(136, 16)
        Me.ClrPattern2D3.Name = "ClrPattern2D3"
        Me.ClrPattern2D3.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern2D3.TabIndex = 4
        Me.ClrPattern2D3.Text = "3"
        '
        'ClrPattern2D4
        '
        Me.ClrPattern2D4.Location = New System.Drawing.Point(104, 16)
        Me.ClrPattern2D4.Name = "ClrPattern2D4"
        Me.ClrPattern2D4.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern2D4.TabIndex = 3
        Me.ClrPattern2D4.Text = "4"
        '
        'ClrPattern2D5
        '
        Me.ClrPattern2D5.Location = New System.Drawing.Point(72, 16)
        Me.ClrPattern2D5.Name = "ClrPattern2D5"
        Me.ClrPattern2D5.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern2D5.TabIndex = 2
        Me.ClrPattern2D5.Text = "5"
        '
        'ClrPattern2D6
        '
        Me.ClrPattern2D6.Location = New System.Drawing.Point(40, 16)
        Me.ClrPattern2D6.Name = "ClrPattern2D6"
        Me.ClrPattern2D6.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern2D6.TabIndex = 1
        Me.ClrPattern2D6.Text = "6"
        '
        'ClrPattern2D7
        '
        Me.ClrPattern2D7.Location = New System.Drawing.Point(8, 16)
        Me.ClrPattern2D7.Name = "ClrPattern2D7"
        Me.ClrPattern2D7.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern2D7.TabIndex = 0
        Me.ClrPattern2D7.Text = "7"
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.ClrMask2D0)
        Me.GroupBox25.Controls.Add(Me.ClrMask2D1)
        Me.GroupBox25.Controls.Add(Me.ClrMask2D2)
        Me.GroupBox25.Controls.Add(Me.ClrMask2D3)
        Me.GroupBox25.Controls.Add(Me.ClrMask2D4)
        Me.GroupBox25.Controls.Add(Me.ClrMask2D5)
        Me.GroupBox25.Controls.Add(Me.ClrMask2D6)
        Me.GroupBox25.Controls.Add(Me.ClrMask2D7)
        Me.GroupBox25.Location = New System.Drawing.Point(8, 94)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox25.TabIndex = 12
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "ClrMask"
        '
        'ClrMask2D0
        '
        Me.ClrMask2D0.Location = New System.Drawing.Point(232, 16)
        Me.ClrMask2D0.Name = "ClrMask2D0"
        Me.ClrMask2D0.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask2D0.TabIndex = 7
        Me.ClrMask2D0.Text = "0"
        '
        'ClrMask2D1
        '
        Me.ClrMask2D1.Location = New System.Drawing.Point(200, 16)
        Me.ClrMask2D1.Name = "ClrMask2D1"
        Me.ClrMask2D1.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask2D1.TabIndex = 6
        Me.ClrMask2D1.Text = "1"
        '
        'ClrMask2D2
        '
        Me.ClrMask2D2.Location = New System.Drawing.Point(168, 16)
        Me.ClrMask2D2.Name = "ClrMask2D2"
        Me.ClrMask2D2.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask2D2.TabIndex = 5
        Me.ClrMask2D2.Text = "2"
        '
        'ClrMask2D3
        '
        Me.ClrMask2D3.Location = New System.Drawing.Point(136, 16)
        Me.ClrMask2D3.Name = "ClrMask2D3"
        Me.ClrMask2D3.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask2D3.TabIndex = 4
        Me.ClrMask2D3.Text = "3"
        '
        'ClrMask2D4
        '
        Me.ClrMask2D4.Location = New System.Drawing.Point(104, 16)
        Me.ClrMask2D4.Name = "ClrMask2D4"
        Me.ClrMask2D4.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask2D4.TabIndex = 3
        Me.ClrMask2D4.Text = "4"
        '
        'ClrMask2D5
        '
        Me.ClrMask2D5.Location = New System.Drawing.Point(72, 16)
        Me.ClrMask2D5.Name = "ClrMask2D5"
        Me.ClrMask2D5.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask2D5.TabIndex = 2
        Me.ClrMask2D5.Text = "5"
        '
        'ClrMask2D6
        '
        Me.ClrMask2D6.Location = New System.Drawing.Point(40, 16)
        Me.ClrMask2D6.Name = "ClrMask2D6"
        Me.ClrMask2D6.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask2D6.TabIndex = 1
        Me.ClrMask2D6.Text = "6"
        '
        'ClrMask2D7
        '
        Me.ClrMask2D7.Location = New System.Drawing.Point(8, 16)
        Me.ClrMask2D7.Name = "ClrMask2D7"
        Me.ClrMask2D7.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask2D7.TabIndex = 0
        Me.ClrMask2D7.Text = "7"
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.SetMask2D0)
        Me.GroupBox26.Controls.Add(Me.SetMask2D1)
        Me.GroupBox26.Controls.Add(Me.SetMask2D2)
        Me.GroupBox26.Controls.Add(Me.SetMask2D3)
        Me.GroupBox26.Controls.Add(Me.SetMask2D4)
        Me.GroupBox26.Controls.Add(Me.SetMask2D5)
        Me.GroupBox26.Controls.Add(Me.SetMask2D6)
        Me.GroupBox26.Controls.Add(Me.SetMask2D7)
        Me.GroupBox26.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox26.TabIndex = 10
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = "SetMask"
        '
        'SetMask2D0
        '
        Me.SetMask2D0.Location = New System.Drawing.Point(232, 16)
        Me.SetMask2D0.Name = "SetMask2D0"
        Me.SetMask2D0.Size = New System.Drawing.Size(32, 16)
        Me.SetMask2D0.TabIndex = 7
        Me.SetMask2D0.Text = "0"
        '
        'SetMask2D1
        '
        Me.SetMask2D1.Location = New System.Drawing.Point(200, 16)
        Me.SetMask2D1.Name = "SetMask2D1"
        Me.SetMask2D1.Size = New System.Drawing.Size(32, 16)
        Me.SetMask2D1.TabIndex = 6
        Me.SetMask2D1.Text = "1"
        '
        'SetMask2D2
        '
        Me.SetMask2D2.Location = New System.Drawing.Point(168, 16)
        Me.SetMask2D2.Name = "SetMask2D2"
        Me.SetMask2D2.Size = New System.Drawing.Size(32, 16)
        Me.SetMask2D2.TabIndex = 5
        Me.SetMask2D2.Text = "2"
        '
        'SetMask2D3
        '
        Me.SetMask2D3.Location = New System.Drawing.Point(136, 16)
        Me.SetMask2D3.Name = "SetMask2D3"
        Me.SetMask2D3.Size = New System.Drawing.Size(32, 16)
        Me.SetMask2D3.TabIndex = 4
        Me.SetMask2D3.Text = "3"
        '
        'SetMask2D4
        '
        Me.SetMask2D4.Location = New System.Drawing.Point(104, 16)
        Me.SetMask2D4.Name = "SetMask2D4"
        Me.SetMask2D4.Size = New System.Drawing.Size(32, 16)
        Me.SetMask2D4.TabIndex = 3
        Me.SetMask2D4.Text = "4"
        '
        'SetMask2D5
        '
        Me.SetMask2D5.Location = New System.Drawing.Point(72, 16)
        Me.SetMask2D5.Name = "SetMask2D5"
        Me.SetMask2D5.Size = New System.Drawing.Size(32, 16)
        Me.SetMask2D5.TabIndex = 2
        Me.SetMask2D5.Text = "5"
        '
        'SetMask2D6
        '
        Me.SetMask2D6.Location = New System.Drawing.Point(40, 16)
        Me.SetMask2D6.Name = "SetMask2D6"
        Me.SetMask2D6.Size = New System.Drawing.Size(32, 16)
        Me.SetMask2D6.TabIndex = 1
        Me.SetMask2D6.Text = "6"
        '
        'SetMask2D7
        '
        Me.SetMask2D7.Location = New System.Drawing.Point(8, 16)
        Me.SetMask2D7.Name = "SetMask2D7"
        Me.SetMask2D7.Size = New System.Drawing.Size(32, 16)
        Me.SetMask2D7.TabIndex = 0
        Me.SetMask2D7.Text = "7"
        '
        'GroupBox27
        '
        Me.GroupBox27.Controls.Add(Me.SetPattern2D0)
        Me.GroupBox27.Controls.Add(Me.SetPattern2D1)
        Me.GroupBox27.Controls.Add(Me.SetPattern2D2)
        Me.GroupBox27.Controls.Add(Me.SetPattern2D3)
        Me.GroupBox27.Controls.Add(Me.SetPattern2D4)
        Me.GroupBox27.Controls.Add(Me.SetPattern2D5)
        Me.GroupBox27.Controls.Add(Me.SetPattern2D6)
        Me.GroupBox27.Controls.Add(Me.SetPattern2D7)
        Me.GroupBox27.Location = New System.Drawing.Point(8, 50)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox27.TabIndex = 11
        Me.GroupBox27.TabStop = False
        Me.GroupBox27.Text = "SetPattern"
        '
        'SetPattern2D0
        '
        Me.SetPattern2D0.Location = New System.Drawing.Point(232, 16)
        Me.SetPattern2D0.Name = "SetPattern2D0"
        Me.SetPattern2D0.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern2D0.TabIndex = 7
        Me.SetPattern2D0.Text = "0"
        '
        'SetPattern2D1
        '
        Me.SetPattern2D1.Location = New System.Drawing.Point(200, 16)
        Me.SetPattern2D1.Name = "SetPattern2D1"
        Me.SetPattern2D1.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern2D1.TabIndex = 6
        Me.SetPattern2D1.Text = "1"
        '
        'SetPattern2D2
        '
        Me.SetPattern2D2.Location = New System.Drawing.Point(168, 16)
        Me.SetPattern2D2.Name = "SetPattern2D2"
        Me.SetPattern2D2.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern2D2.TabIndex = 5
        Me.SetPattern2D2.Text = "2"
        '
        'SetPattern2D3
        '
        Me.SetPattern2D3.Location = New System.Drawing.Point(136, 16)
        Me.SetPattern2D3.Name = "SetPattern2D3"
        Me.SetPattern2D3.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern2D3.TabIndex = 4
        Me.SetPattern2D3.Text = "3"
        '
        'SetPattern2D4
        '
        Me.SetPattern2D4.Location = New System.Drawing.Point(104, 16)
        Me.SetPattern2D4.Name = "SetPattern2D4"
        Me.SetPattern2D4.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern2D4.TabIndex = 3
        Me.SetPattern2D4.Text = "4"
        '
        'SetPattern2D5
        '
        Me.SetPattern2D5.Location = New System.Drawing.Point(72, 16)
        Me.SetPattern2D5.Name = "SetPattern2D5"
        Me.SetPattern2D5.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern2D5.TabIndex = 2
        Me.SetPattern2D5.Text = "5"
        '
        'SetPattern2D6
        '
        Me.SetPattern2D6.Location = New System.Drawing.Point(40, 16)
        Me.SetPattern2D6.Name = "SetPattern2D6"
        Me.SetPattern2D6.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern2D6.TabIndex = 1
        Me.SetPattern2D6.Text = "6"
        '
        'SetPattern2D7
        '
        Me.SetPattern2D7.Location = New System.Drawing.Point(8, 16)
        Me.SetPattern2D7.Name = "SetPattern2D7"
        Me.SetPattern2D7.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern2D7.TabIndex = 0
        Me.SetPattern2D7.Text = "7"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label6)
        Me.TabPage4.Controls.Add(Me.Timer3)
        Me.TabPage4.Controls.Add(Me.GroupBox28)
        Me.TabPage4.Controls.Add(Me.GroupBox29)
        Me.TabPage4.Controls.Add(Me.GroupBox30)
        Me.TabPage4.Controls.Add(Me.GroupBox31)
        Me.TabPage4.Controls.Add(Me.GroupBox32)
        Me.TabPage4.Controls.Add(Me.GroupBox33)
        Me.TabPage4.Controls.Add(Me.GroupBox34)
        Me.TabPage4.Controls.Add(Me.GroupBox35)
        Me.TabPage4.Controls.Add(Me.GroupBox36)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(288, 446)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Block 3"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(168, 416)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Miliseconds"
        '
        'Timer3
        '
        Me.Timer3.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Timer3.Location = New System.Drawing.Point(96, 416)
        Me.Timer3.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.Timer3.Name = "Timer3"
        Me.Timer3.Size = New System.Drawing.Size(72, 20)
        Me.Timer3.TabIndex = 19
        Me.Timer3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox28
        '
        Me.GroupBox28.Controls.Add(Me.TimerFlags3D0)
        Me.GroupBox28.Controls.Add(Me.TimerFlags3D1)
        Me.GroupBox28.Controls.Add(Me.TimerFlags3D2)
        Me.GroupBox28.Controls.Add(Me.TimerFlags3D3)
        Me.GroupBox28.Controls.Add(Me.TimerFlags3D4)
        Me.GroupBox28.Controls.Add(Me.TimerFlags3D5)
        Me.GroupBox28.Controls.Add(Me.TimerFlags3D6)
        Me.GroupBox28.Controls.Add(Me.TimerFlags3D7)
        Me.GroupBox28.Location = New System.Drawing.Point(8, 360)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox28.TabIndex = 18
        Me.GroupBox28.TabStop = False
        Me.GroupBox28.Text = "TimerFlags"
        '
        'TimerFlags3D0
        '
        Me.TimerFlags3D0.Location = New System.Drawing.Point(232, 16)
        Me.TimerFlags3D0.Name = "TimerFlags3D0"
        Me.TimerFlags3D0.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags3D0.TabIndex = 7
        Me.TimerFlags3D0.Text = "0"
        '
        'TimerFlags3D1
        '
        Me.TimerFlags3D1.Location = New System.Drawing.Point(200, 16)
        Me.TimerFlags3D1.Name = "TimerFlags3D1"
        Me.TimerFlags3D1.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags3D1.TabIndex = 6
        Me.TimerFlags3D1.Text = "1"
        '
        'TimerFlags3D2
        '
        Me.TimerFlags3D2.Location = New System.Drawing.Point(168, 16)
        Me.TimerFlags3D2.Name = "TimerFlags3D2"
        Me.TimerFlags3D2.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags3D2.TabIndex = 5
        Me.TimerFlags3D2.Text = "2"
        '
        'TimerFlags3D3
        '
        Me.TimerFlags3D3.Location = New System.Drawing.Point(136, 16)
        Me.TimerFlags3D3.Name = "TimerFlags3D3"
        Me.TimerFlags3D3.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags3D3.TabIndex = 4
        Me.TimerFlags3D3.Text = "3"
        '
        'TimerFlags3D4
        '
        Me.TimerFlags3D4.Location = New System.Drawing.Point(104, 16)
        Me.TimerFlags3D4.Name = "TimerFlags3D4"
        Me.TimerFlags3D4.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags3D4.TabIndex = 3
        Me.TimerFlags3D4.Text = "4"
        '
        'TimerFlags3D5
        '
        Me.TimerFlags3D5.Location = New System.Drawing.Point(72, 16)
        Me.TimerFlags3D5.Name = "TimerFlags3D5"
        Me.TimerFlags3D5.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags3D5.TabIndex = 2
        Me.TimerFlags3D5.Text = "5"
        '
        'TimerFlags3D6
        '
        Me.TimerFlags3D6.Location = New System.Drawing.Point(40, 16)
        Me.TimerFlags3D6.Name = "TimerFlags3D6"
        Me.TimerFlags3D6.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags3D6.TabIndex = 1
        Me.TimerFlags3D6.Text = "6"
        '
        'TimerFlags3D7
        '
        Me.TimerFlags3D7.Location = New System.Drawing.Point(8, 16)
        Me.TimerFlags3D7.Name = "TimerFlags3D7"
        Me.TimerFlags3D7.Size = New System.Drawing.Size(32, 16)
        Me.TimerFlags3D7.TabIndex = 0
        Me.TimerFlags3D7.Text = "7"
        '
        'GroupBox29
        '
        Me.GroupBox29.Controls.Add(Me.OutStatePattern3D0)
        Me.GroupBox29.Controls.Add(Me.OutStatePattern3D1)
        Me.GroupBox29.Controls.Add(Me.OutStatePattern3D2)
        Me.GroupBox29.Controls.Add(Me.OutStatePattern3D3)
        Me.GroupBox29.Controls.Add(Me.OutStatePattern3D4)
        Me.GroupBox29.Controls.Add(Me.OutStatePattern3D5)
        Me.GroupBox29.Controls.Add(Me.OutStatePattern3D6)
        Me.GroupBox29.Controls.Add(Me.OutStatePattern3D7)
        Me.GroupBox29.Location = New System.Drawing.Point(8, 312)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox29.TabIndex = 17
        Me.GroupBox29.TabStop = False
        Me.GroupBox29.Text = "OutStatePattern"
        '
        'OutStatePattern3D0
        '
        Me.OutStatePattern3D0.Location = New System.Drawing.Point(232, 16)
        Me.OutStatePattern3D0.Name = "OutStatePattern3D0"
        Me.OutStatePattern3D0.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern3D0.TabIndex = 7
        Me.OutStatePattern3D0.Text = "0"
        '
        'OutStatePattern3D1
        '
        Me.OutStatePattern3D1.Location = New System.Drawing.Point(200, 16)
        Me.OutStatePattern3D1.Name = "OutStatePattern3D1"
        Me.OutStatePattern3D1.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern3D1.TabIndex = 6
        Me.OutStatePattern3D1.Text = "1"
        '
        'OutStatePattern3D2
        '
        Me.OutStatePattern3D2.Location = New System.Drawing.Point(168, 16)
        Me.OutStatePattern3D2.Name = "OutStatePattern3D2"
        Me.OutStatePattern3D2.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern3D2.TabIndex = 5
        Me.OutStatePattern3D2.Text = "2"
        '
        'OutStatePattern3D3
        '
        Me.OutStatePattern3D3.Location = New System.Drawing.Point(136, 16)
        Me.OutStatePattern3D3.Name = "OutStatePattern3D3"
        Me.OutStatePattern3D3.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern3D3.TabIndex = 4
        Me.OutStatePattern3D3.Text = "3"
        '
        'OutStatePattern3D4
        '
        Me.OutStatePattern3D4.Location = New System.Drawing.Point(104, 16)
        Me.OutStatePattern3D4.Name = "OutStatePattern3D4"
        Me.OutStatePattern3D4.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern3D4.TabIndex = 3
        Me.OutStatePattern3D4.Text = "4"
        '
        'OutStatePattern3D5
        '
        Me.OutStatePattern3D5.Location = New System.Drawing.Point(72, 16)
        Me.OutStatePattern3D5.Name = "OutStatePattern3D5"
        Me.OutStatePattern3D5.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern3D5.TabIndex = 2
        Me.OutStatePattern3D5.Text = "5"
        '
        'OutStatePattern3D6
        '
        Me.OutStatePattern3D6.Location = New System.Drawing.Point(40, 16)
        Me.OutStatePattern3D6.Name = "OutStatePattern3D6"
        Me.OutStatePattern3D6.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern3D6.TabIndex = 1
        Me.OutStatePattern3D6.Text = "6"
        '
        'OutStatePattern3D7
        '
        Me.OutStatePattern3D7.Location = New System.Drawing.Point(8, 16)
        Me.OutStatePattern3D7.Name = "OutStatePattern3D7"
        Me.OutStatePattern3D7.Size = New System.Drawing.Size(32, 16)
        Me.OutStatePattern3D7.TabIndex = 0
        Me.OutStatePattern3D7.Text = "7"
        '
        'GroupBox30
        '
        Me.GroupBox30.Controls.Add(Me.OutDelayPattern3D0)
        Me.GroupBox30.Controls.Add(Me.OutDelayPattern3D1)
        Me.GroupBox30.Controls.Add(Me.OutDelayPattern3D2)
        Me.GroupBox30.Controls.Add(Me.OutDelayPattern3D3)
        Me.GroupBox30.Controls.Add(Me.OutDelayPattern3D4)
        Me.GroupBox30.Controls.Add(Me.OutDelayPattern3D5)
        Me.GroupBox30.Controls.Add(Me.OutDelayPattern3D6)
        Me.GroupBox30.Controls.Add(Me.OutDelayPattern3D7)
        Me.GroupBox30.Location = New System.Drawing.Point(8, 272)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox30.TabIndex = 16
        Me.GroupBox30.TabStop = False
        Me.GroupBox30.Text = "OutDelayPattern"
        '
        'OutDelayPattern3D0
        '
        Me.OutDelayPattern3D0.Location = New System.Drawing.Point(232, 16)
        Me.OutDelayPattern3D0.Name = "OutDelayPattern3D0"
        Me.OutDelayPattern3D0.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern3D0.TabIndex = 7
        Me.OutDelayPattern3D0.Text = "0"
        '
        'OutDelayPattern3D1
        '
        Me.OutDelayPattern3D1.Location = New System.Drawing.Point(200, 16)
        Me.OutDelayPattern3D1.Name = "OutDelayPattern3D1"
        Me.OutDelayPattern3D1.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern3D1.TabIndex = 6
        Me.OutDelayPattern3D1.Text = "1"
        '
        'OutDelayPattern3D2
        '
        Me.OutDelayPattern3D2.Location = New System.Drawing.Point(168, 16)
        Me.OutDelayPattern3D2.Name = "OutDelayPattern3D2"
        Me.OutDelayPattern3D2.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern3D2.TabIndex = 5
        Me.OutDelayPattern3D2.Text = "2"
        '
        'OutDelayPattern3D3
        '
        Me.OutDelayPattern3D3.Location = New System.Drawing.Point(136, 16)
        Me.OutDelayPattern3D3.Name = "OutDelayPattern3D3"
        Me.OutDelayPattern3D3.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern3D3.TabIndex = 4
        Me.OutDelayPattern3D3.Text = "3"
        '
        'OutDelayPattern3D4
        '
        Me.OutDelayPattern3D4.Location = New System.Drawing.Point(104, 16)
        Me.OutDelayPattern3D4.Name = "OutDelayPattern3D4"
        Me.OutDelayPattern3D4.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern3D4.TabIndex = 3
        Me.OutDelayPattern3D4.Text = "4"
        '
        'OutDelayPattern3D5
        '
        Me.OutDelayPattern3D5.Location = New System.Drawing.Point(72, 16)
        Me.OutDelayPattern3D5.Name = "OutDelayPattern3D5"
        Me.OutDelayPattern3D5.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern3D5.TabIndex = 2
        Me.OutDelayPattern3D5.Text = "5"
        '
        'OutDelayPattern3D6
        '
        Me.OutDelayPattern3D6.Location = New System.Drawing.Point(40, 16)
        Me.OutDelayPattern3D6.Name = "OutDelayPattern3D6"
        Me.OutDelayPattern3D6.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern3D6.TabIndex = 1
        Me.OutDelayPattern3D6.Text = "6"
        '
        'OutDelayPattern3D7
        '
        Me.OutDelayPattern3D7.Location = New System.Drawing.Point(8, 16)
        Me.OutDelayPattern3D7.Name = "OutDelayPattern3D7"
        Me.OutDelayPattern3D7.Size = New System.Drawing.Size(32, 16)
        Me.OutDelayPattern3D7.TabIndex = 0
        Me.OutDelayPattern3D7.Text = "7"
        '
        'GroupBox31
        '
        Me.GroupBox31.Controls.Add(Me.StatePattern3D0)
        Me.GroupBox31.Controls.Add(Me.StatePattern3D1)
        Me.GroupBox31.Controls.Add(Me.StatePattern3D2)
        Me.GroupBox31.Controls.Add(Me.StatePattern3D3)
        Me.GroupBox31.Controls.Add(Me.StatePattern3D4)
        Me.GroupBox31.Controls.Add(Me.StatePattern3D5)
        Me.GroupBox31.Controls.Add(Me.StatePattern3D6)
        Me.GroupBox31.Controls.Add(Me.StatePattern3D7)
        Me.GroupBox31.Location = New System.Drawing.Point(8, 224)
        Me.GroupBox31.Name = "GroupBox31"
        Me.GroupBox31.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox31.TabIndex = 15
        Me.GroupBox31.TabStop = False
        Me.GroupBox31.Text = "StatePattern"
        '
        'StatePattern3D0
        '
        Me.StatePattern3D0.Location = New System.Drawing.Point(232, 16)
        Me.StatePattern3D0.Name = "StatePattern3D0"
        Me.StatePattern3D0.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern3D0.TabIndex = 7
        Me.StatePattern3D0.Text = "0"
        '
        'StatePattern3D1
        '
        Me.StatePattern3D1.Location = New System.Drawing.Point(200, 16)
        Me.StatePattern3D1.Name = "StatePattern3D1"
        Me.StatePattern3D1.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern3D1.TabIndex = 6
        Me.StatePattern3D1.Text = "1"
        '
        'StatePattern3D2
        '
        Me.StatePattern3D2.Location = New System.Drawing.Point(168, 16)
        Me.StatePattern3D2.Name = "StatePattern3D2"
        Me.StatePattern3D2.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern3D2.TabIndex = 5
        Me.StatePattern3D2.Text = "2"
        '
        'StatePattern3D3
        '
        Me.StatePattern3D3.Location = New System.Drawing.Point(136, 16)
        Me.StatePattern3D3.Name = "StatePattern3D3"
        Me.StatePattern3D3.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern3D3.TabIndex = 4
        Me.StatePattern3D3.Text = "3"
        '
        'StatePattern3D4
        '
        Me.StatePattern3D4.Location = New System.Drawing.Point(104, 16)
        Me.StatePattern3D4.Name = "StatePattern3D4"
        Me.StatePattern3D4.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern3D4.TabIndex = 3
        Me.StatePattern3D4.Text = "4"
        '
        'StatePattern3D5
        '
        Me.StatePattern3D5.Location = New System.Drawing.Point(72, 16)
        Me.StatePattern3D5.Name = "StatePattern3D5"
        Me.StatePattern3D5.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern3D5.TabIndex = 2
        Me.StatePattern3D5.Text = "5"
        '
        'StatePattern3D6
        '
        Me.StatePattern3D6.Location = New System.Drawing.Point(40, 16)
        Me.StatePattern3D6.Name = "StatePattern3D6"
        Me.StatePattern3D6.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern3D6.TabIndex = 1
        Me.StatePattern3D6.Text = "6"
        '
        'StatePattern3D7
        '
        Me.StatePattern3D7.Location = New System.Drawing.Point(8, 16)
        Me.StatePattern3D7.Name = "StatePattern3D7"
        Me.StatePattern3D7.Size = New System.Drawing.Size(32, 16)
        Me.StatePattern3D7.TabIndex = 0
        Me.StatePattern3D7.Text = "7"
        '
        'GroupBox32
        '
        Me.GroupBox32.Controls.Add(Me.StateMask3D0)
        Me.GroupBox32.Controls.Add(Me.StateMask3D1)
        Me.GroupBox32.Controls.Add(Me.StateMask3D2)
        Me.GroupBox32.Controls.Add(Me.StateMask3D3)
        Me.GroupBox32.Controls.Add(Me.StateMask3D4)
        Me.GroupBox32.Controls.Add(Me.StateMask3D5)
        Me.GroupBox32.Controls.Add(Me.StateMask3D6)
        Me.GroupBox32.Controls.Add(Me.StateMask3D7)
        Me.GroupBox32.Location = New System.Drawing.Point(8, 184)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox32.TabIndex = 14
        Me.GroupBox32.TabStop = False
        Me.GroupBox32.Text = "StateMask"
        '
        'StateMask3D0
        '
        Me.StateMask3D0.Location = New System.Drawing.Point(232, 16)
        Me.StateMask3D0.Name = "StateMask3D0"
        Me.StateMask3D0.Size = New System.Drawing.Size(32, 16)
        Me.StateMask3D0.TabIndex = 7
        Me.StateMask3D0.Text = "0"
        '
        'StateMask3D1
        '
        Me.StateMask3D1.Location = New System.Drawing.Point(200, 16)
        Me.StateMask3D1.Name = "StateMask3D1"
        Me.StateMask3D1.Size = New System.Drawing.Size(32, 16)
        Me.StateMask3D1.TabIndex = 6
        Me.StateMask3D1.Text = "1"
        '
        'StateMask3D2
        '
        Me.StateMask3D2.Location = New System.Drawing.Point(168, 16)
        Me.StateMask3D2.Name = "StateMask3D2"
        Me.StateMask3D2.Size = New System.Drawing.Size(32, 16)
        Me.StateMask3D2.TabIndex = 5
        Me.StateMask3D2.Text = "2"
        '
        'StateMask3D3
        '
        Me.StateMask3D3.Location = New System.Drawing.Point(136, 16)
        Me.StateMask3D3.Name = "StateMask3D3"
        Me.StateMask3D3.Size = New System.Drawing.Size(32, 16)
        Me.StateMask3D3.TabIndex = 4
        Me.StateMask3D3.Text = "3"
        '
        'StateMask3D4
        '
        Me.StateMask3D4.Location = New System.Drawing.Point(104, 16)
        Me.StateMask3D4.Name = "StateMask3D4"
        Me.StateMask3D4.Size = New System.Drawing.Size(32, 16)
        Me.StateMask3D4.TabIndex = 3
        Me.StateMask3D4.Text = "4"
        '
        'StateMask3D5
        '
        Me.StateMask3D5.Location = New System.Drawing.Point(72, 16)
        Me.StateMask3D5.Name = "StateMask3D5"
        Me.StateMask3D5.Size = New System.Drawing.Size(32, 16)
        Me.StateMask3D5.TabIndex = 2
        Me.StateMask3D5.Text = "5"
        '
        'StateMask3D6
        '
        Me.StateMask3D6.Location = New System.Drawing.Point(40, 16)
        Me.StateMask3D6.Name = "StateMask3D6"
        Me.StateMask3D6.Size = New System.Drawing.Size(32, 16)
        Me.StateMask3D6.TabIndex = 1
        Me.StateMask3D6.Text = "6"
        '
        'StateMask3D7
        '
        Me.StateMask3D7.Location = New System.Drawing.Point(8, 16)
        Me.StateMask3D7.Name = "StateMask3D7"
        Me.StateMask3D7.Size = New System.Drawing.Size(32, 16)
        Me.StateMask3D7.TabIndex = 0
        Me.StateMask3D7.Text = "7"
        '
        'GroupBox33
        '
        Me.GroupBox33.Controls.Add(Me.ClrPattern3D0)
        Me.GroupBox33.Controls.Add(Me.ClrPattern3D1)
        Me.GroupBox33.Controls.Add(Me.ClrPattern3D2)
        Me.GroupBox33.Controls.Add(Me.ClrPattern3D3)
        Me.GroupBox33.Controls.Add(Me.ClrPattern3D4)
        Me.GroupBox33.Controls.Add(Me.ClrPattern3D5)
        Me.GroupBox33.Controls.Add(Me.ClrPattern3D6)
        Me.GroupBox33.Controls.Add(Me.ClrPattern3D7)
        Me.GroupBox33.Location = New System.Drawing.Point(8, 140)
        Me.GroupBox33.Name = "GroupBox33"
        Me.GroupBox33.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox33.TabIndex = 13
        Me.GroupBox33.TabStop = False
        Me.GroupBox33.Text = "ClrPattern"
        '
        'ClrPattern3D0
        '
        Me.ClrPattern3D0.Location = New System.Drawing.Point(232, 16)
        Me.ClrPattern3D0.Name = "ClrPattern3D0"
        Me.ClrPattern3D0.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern3D0.TabIndex = 7
        Me.ClrPattern3D0.Text = "0"
        '
        'ClrPattern3D1
        '
        Me.ClrPattern3D1.Location = New System.Drawing.Point(200, 16)
        Me.ClrPattern3D1.Name = "ClrPattern3D1"
        Me.ClrPattern3D1.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern3D1.TabIndex = 6
        Me.ClrPattern3D1.Text = "1"
        '
        'ClrPattern3D2
        '
        Me.ClrPattern3D2.Location = New System.Drawing.Point(168, 16)
        Me.ClrPattern3D2.Name = "ClrPattern3D2"
        Me.ClrPattern3D2.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern3D2.TabIndex = 5
        Me.ClrPattern3D2.Text = "2"
        '
        'ClrPattern3D3
        '
        Me.ClrPattern3D3.Location = New System.Drawing.Point(136, 16)
        Me.ClrPattern3D3.Name = "ClrPattern3D3"
        Me.ClrPattern3D3.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern3D3.TabIndex = 4
        Me.ClrPattern3D3.Text = "3"
        '
        'ClrPattern3D4
        '
        Me.ClrPattern3D4.Location = New System.Drawing.Point(104, 16)
        Me.ClrPattern3D4.Name = "ClrPattern3D4"
        Me.ClrPattern3D4.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern3D4.TabIndex = 3
        Me.ClrPattern3D4.Text = "4"
        '
        'ClrPattern3D5
        '
        Me.ClrPattern3D5.Location = New System.Drawing.Point(72, 16)
        Me.ClrPattern3D5.Name = "ClrPattern3D5"
        Me.ClrPattern3D5.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern3D5.TabIndex = 2
        Me.ClrPattern3D5.Text = "5"
        '
        'ClrPattern3D6
        '
        Me.ClrPattern3D6.Location = New System.Drawing.Point(40, 16)
        Me.ClrPattern3D6.Name = "ClrPattern3D6"
        Me.ClrPattern3D6.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern3D6.TabIndex = 1
        Me.ClrPattern3D6.Text = "6"
        '
        'ClrPattern3D7
        '
        Me.ClrPattern3D7.Location = New System.Drawing.Point(8, 16)
        Me.ClrPattern3D7.Name = "ClrPattern3D7"
        Me.ClrPattern3D7.Size = New System.Drawing.Size(32, 16)
        Me.ClrPattern3D7.TabIndex = 0
        Me.ClrPattern3D7.Text = "7"
        '
        'GroupBox34
        '
        Me.GroupBox34.Controls.Add(Me.ClrMask3D0)
        Me.GroupBox34.Controls.Add(Me.ClrMask3D1)
        Me.GroupBox34.Controls.Add(Me.ClrMask3D2)
        Me.GroupBox34.Controls.Add(Me.ClrMask3D3)
        Me.GroupBox34.Controls.Add(Me.ClrMask3D4)
        Me.GroupBox34.Controls.Add(Me.ClrMask3D5)
        Me.GroupBox34.Controls.Add(Me.ClrMask3D6)
        Me.GroupBox34.Controls.Add(Me.ClrMask3D7)
        Me.GroupBox34.Location = New System.Drawing.Point(8, 94)
        Me.GroupBox34.Name = "GroupBox34"
        Me.GroupBox34.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox34.TabIndex = 12
        Me.GroupBox34.TabStop = False
        Me.GroupBox34.Text = "ClrMask"
        '
        'ClrMask3D0
        '
        Me.ClrMask3D0.Location = New System.Drawing.Point(232, 16)
        Me.ClrMask3D0.Name = "ClrMask3D0"
        Me.ClrMask3D0.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask3D0.TabIndex = 7
        Me.ClrMask3D0.Text = "0"
        '
        'ClrMask3D1
        '
        Me.ClrMask3D1.Location = New System.Drawing.Point(200, 16)
        Me.ClrMask3D1.Name = "ClrMask3D1"
        Me.ClrMask3D1.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask3D1.TabIndex = 6
        Me.ClrMask3D1.Text = "1"
        '
        'ClrMask3D2
        '
        Me.ClrMask3D2.Location = New System.Drawing.Point(168, 16)
        Me.ClrMask3D2.Name = "ClrMask3D2"
        Me.ClrMask3D2.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask3D2.TabIndex = 5
        Me.ClrMask3D2.Text = "2"
        '
        'ClrMask3D3
        '
        Me.ClrMask3D3.Location = New System.Drawing.Point(136, 16)
        Me.ClrMask3D3.Name = "ClrMask3D3"
        Me.ClrMask3D3.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask3D3.TabIndex = 4
        Me.ClrMask3D3.Text = "3"
        '
        'ClrMask3D4
        '
        Me.ClrMask3D4.Location = New System.Drawing.Point(104, 16)
        Me.ClrMask3D4.Name = "ClrMask3D4"
        Me.ClrMask3D4.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask3D4.TabIndex = 3
        Me.ClrMask3D4.Text = "4"
        '
        'ClrMask3D5
        '
        Me.ClrMask3D5.Location = New System.Drawing.Point(72, 16)
        Me.ClrMask3D5.Name = "ClrMask3D5"
        Me.ClrMask3D5.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask3D5.TabIndex = 2
        Me.ClrMask3D5.Text = "5"
        '
        'ClrMask3D6
        '
        Me.ClrMask3D6.Location = New System.Drawing.Point(40, 16)
        Me.ClrMask3D6.Name = "ClrMask3D6"
        Me.ClrMask3D6.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask3D6.TabIndex = 1
        Me.ClrMask3D6.Text = "6"
        '
        'ClrMask3D7
        '
        Me.ClrMask3D7.Location = New System.Drawing.Point(8, 16)
        Me.ClrMask3D7.Name = "ClrMask3D7"
        Me.ClrMask3D7.Size = New System.Drawing.Size(32, 16)
        Me.ClrMask3D7.TabIndex = 0
        Me.ClrMask3D7.Text = "7"
        '
        'GroupBox35
        '
        Me.GroupBox35.Controls.Add(Me.SetMask3D0)
        Me.GroupBox35.Controls.Add(Me.SetMask3D1)
        Me.GroupBox35.Controls.Add(Me.SetMask3D2)
        Me.GroupBox35.Controls.Add(Me.SetMask3D3)
        Me.GroupBox35.Controls.Add(Me.SetMask3D4)
        Me.GroupBox35.Controls.Add(Me.SetMask3D5)
        Me.GroupBox35.Controls.Add(Me.SetMask3D6)
        Me.GroupBox35.Controls.Add(Me.SetMask3D7)
        Me.GroupBox35.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox35.Name = "GroupBox35"
        Me.GroupBox35.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox35.TabIndex = 10
        Me.GroupBox35.TabStop = False
        Me.GroupBox35.Text = "SetMask"
        '
        'SetMask3D0
        '
        Me.SetMask3D0.Location = New System.Drawing.Point(232, 16)
        Me.SetMask3D0.Name = "SetMask3D0"
        Me.SetMask3D0.Size = New System.Drawing.Size(32, 16)
        Me.SetMask3D0.TabIndex = 7
        Me.SetMask3D0.Text = "0"
        '
        'SetMask3D1
        '
        Me.SetMask3D1.Location = New System.Drawing.Point(200, 16)
        Me.SetMask3D1.Name = "SetMask3D1"
        Me.SetMask3D1.Size = New System.Drawing.Size(32, 16)
        Me.SetMask3D1.TabIndex = 6
        Me.SetMask3D1.Text = "1"
        '
        'SetMask3D2
        '
        Me.SetMask3D2.Location = New System.Drawing.Point(168, 16)
        Me.SetMask3D2.Name = "SetMask3D2"
        Me.SetMask3D2.Size = New System.Drawing.Size(32, 16)
        Me.SetMask3D2.TabIndex = 5
        Me.SetMask3D2.Text = "2"
        '
        'SetMask3D3
        '
        Me.SetMask3D3.Location = New System.Drawing.Point(136, 16)
        Me.SetMask3D3.Name = "SetMask3D3"
        Me.SetMask3D3.Size = New System.Drawing.Size(32, 16)
        Me.SetMask3D3.TabIndex = 4
        Me.SetMask3D3.Text = "3"
        '
        'SetMask3D4
        '
        Me.SetMask3D4.Location = New System.Drawing.Point(104, 16)
        Me.SetMask3D4.Name = "SetMask3D4"
        Me.SetMask3D4.Size = New System.Drawing.Size(32, 16)
        Me.SetMask3D4.TabIndex = 3
        Me.SetMask3D4.Text = "4"
        '
        'SetMask3D5
        '
        Me.SetMask3D5.Location = New System.Drawing.Point(72, 16)
        Me.SetMask3D5.Name = "SetMask3D5"
        Me.SetMask3D5.Size = New System.Drawing.Size(32, 16)
        Me.SetMask3D5.TabIndex = 2
        Me.SetMask3D5.Text = "5"
        '
        'SetMask3D6
        '
        Me.SetMask3D6.Location = New System.Drawing.Point(40, 16)
        Me.SetMask3D6.Name = "SetMask3D6"
        Me.SetMask3D6.Size = New System.Drawing.Size(32, 16)
        Me.SetMask3D6.TabIndex = 1
        Me.SetMask3D6.Text = "6"
        '
        'SetMask3D7
        '
        Me.SetMask3D7.Location = New System.Drawing.Point(8, 16)
        Me.SetMask3D7.Name = "SetMask3D7"
        Me.SetMask3D7.Size = New System.Drawing.Size(32, 16)
        Me.SetMask3D7.TabIndex = 0
        Me.SetMask3D7.Text = "7"
        '
        'GroupBox36
        '
        Me.GroupBox36.Controls.Add(Me.SetPattern3D0)
        Me.GroupBox36.Controls.Add(Me.SetPattern3D1)
        Me.GroupBox36.Controls.Add(Me.SetPattern3D2)
        Me.GroupBox36.Controls.Add(Me.SetPattern3D3)
        Me.GroupBox36.Controls.Add(Me.SetPattern3D4)
        Me.GroupBox36.Controls.Add(Me.SetPattern3D5)
        Me.GroupBox36.Controls.Add(Me.SetPattern3D6)
        Me.GroupBox36.Controls.Add(Me.SetPattern3D7)
        Me.GroupBox36.Location = New System.Drawing.Point(8, 50)
        Me.GroupBox36.Name = "GroupBox36"
        Me.GroupBox36.Size = New System.Drawing.Size(272, 40)
        Me.GroupBox36.TabIndex = 11
        Me.GroupBox36.TabStop = False
        Me.GroupBox36.Text = "SetPattern"
        '
        'SetPattern3D0
        '
        Me.SetPattern3D0.Location = New System.Drawing.Point(232, 16)
        Me.SetPattern3D0.Name = "SetPattern3D0"
        Me.SetPattern3D0.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern3D0.TabIndex = 7
        Me.SetPattern3D0.Text = "0"
        '
        'SetPattern3D1
        '
        Me.SetPattern3D1.Location = New System.Drawing.Point(200, 16)
        Me.SetPattern3D1.Name = "SetPattern3D1"
        Me.SetPattern3D1.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern3D1.TabIndex = 6
        Me.SetPattern3D1.Text = "1"
        '
        'SetPattern3D2
        '
        Me.SetPattern3D2.Location = New System.Drawing.Point(168, 16)
        Me.SetPattern3D2.Name = "SetPattern3D2"
        Me.SetPattern3D2.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern3D2.TabIndex = 5
        Me.SetPattern3D2.Text = "2"
        '
        'SetPattern3D3
        '
        Me.SetPattern3D3.Location = New System.Drawing.Point(136, 16)
        Me.SetPattern3D3.Name = "SetPattern3D3"
        Me.SetPattern3D3.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern3D3.TabIndex = 4
        Me.SetPattern3D3.Text = "3"
        '
        'SetPattern3D4
        '
        Me.SetPattern3D4.Location = New System.Drawing.Point(104, 16)
        Me.SetPattern3D4.Name = "SetPattern3D4"
        Me.SetPattern3D4.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern3D4.TabIndex = 3
        Me.SetPattern3D4.Text = "4"
        '
        'SetPattern3D5
        '
        Me.SetPattern3D5.Location = New System.Drawing.Point(72, 16)
        Me.SetPattern3D5.Name = "SetPattern3D5"
        Me.SetPattern3D5.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern3D5.TabIndex = 2
        Me.SetPattern3D5.Text = "5"
        '
        'SetPattern3D6
        '
        Me.SetPattern3D6.Location = New System.Drawing.Point(40, 16)
        Me.SetPattern3D6.Name = "SetPattern3D6"
        Me.SetPattern3D6.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern3D6.TabIndex = 1
        Me.SetPattern3D6.Text = "6"
        '
        'SetPattern3D7
        '
        Me.SetPattern3D7.Location = New System.Drawing.Point(8, 16)
        Me.SetPattern3D7.Name = "SetPattern3D7"
        Me.SetPattern3D7.Size = New System.Drawing.Size(32, 16)
        Me.SetPattern3D7.TabIndex = 0
        Me.SetPattern3D7.Text = "7"
        '
        'btnDone
        '
        Me.btnDone.Location = New System.Drawing.Point(225, 486)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(75, 23)
        Me.btnDone.TabIndex = 1
        Me.btnDone.Text = "Done"
        Me.btnDone.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(144, 486)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnExportLogic
        '
        Me.btnExportLogic.Location = New System.Drawing.Point(8, 486)
        Me.btnExportLogic.Name = "btnExportLogic"
        Me.btnExportLogic.Size = New System.Drawing.Size(75, 23)
        Me.btnExportLogic.TabIndex = 23
        Me.btnExportLogic.TabStop = False
        Me.btnExportLogic.Text = "Export"
        Me.btnExportLogic.UseVisualStyleBackColor = True
        '
        'frm_LogicBlock
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(314, 514)
        Me.Controls.Add(Me.btnExportLogic)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frm_LogicBlock"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Special Logic"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.Timer0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox27.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        CType(Me.Timer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox29.ResumeLayout(False)
        Me.GroupBox30.ResumeLayout(False)
        Me.GroupBox31.ResumeLayout(False)
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox33.ResumeLayout(False)
        Me.GroupBox34.ResumeLayout(False)
        Me.GroupBox35.ResumeLayout(False)
        Me.GroupBox36.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class

' DesignerGenerated marks this class for the Windows Forms designer; because it is Partial, every
' member declared here merges with any other dlgFilter declaration into one type that derives from
' Form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlgFilter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as the IContainer interface, so any container implementation can be assigned; like
    ''' every reference field here, it holds Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Each control field is WithEvents, so methods can subscribe through Handles clauses, and
    ''' assigning a different control to the field moves those handlers to the new instance. Friend
    ''' access lets any code in the same assembly read or replace these controls.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' When a ComboBox's DropDownStyle lets the user type, its Text can hold a value that is not in
    ''' Items, so code reading a choice must decide whether to use Text or SelectedItem.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A DateTimePicker's Value always holds a DateTime, so the picker alone cannot express "no
    ''' date"; an unset state must come from elsewhere, such as its Checked property when
    ''' ShowCheckBox is on.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox37 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Radio buttons are mutually exclusive only with siblings in the same container, so moving a
    ''' RadioButton into or out of a Panel changes which buttons clear it when it is checked.
    ''' </summary>
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox38 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox39 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox40 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox41 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox42 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox43 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox44 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox45 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox46 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox47 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker7 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker8 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox48 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox49 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox50 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox51 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox52 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox53 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox54 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox55 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox56 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox57 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Setting any of these WithEvents fields to Nothing detaches the handlers wired to it through
    ''' Handles, and the control itself stays on the form unless it is also removed from its
    ''' parent's Controls.
    ''' </summary>
    Friend WithEvents btnCode As System.Windows.Forms.Button
    Friend WithEvents cmbEquipCode As System.Windows.Forms.ComboBox
    Friend WithEvents chkDockUse As System.Windows.Forms.CheckBox
    Friend WithEvents txtFinishedPlan As System.Windows.Forms.TextBox
    Friend WithEvents chkFinishedPlan As System.Windows.Forms.CheckBox
    Friend WithEvents chkGeneric As System.Windows.Forms.CheckBox
    Friend WithEvents cmbGeneric As System.Windows.Forms.ComboBox
    Friend WithEvents chkIHMPart As System.Windows.Forms.CheckBox
    Friend WithEvents cmbIHMPart As System.Windows.Forms.ComboBox
    Friend WithEvents cmbIHMTable As System.Windows.Forms.ComboBox
    Friend WithEvents chkIHMTable As System.Windows.Forms.CheckBox
    Friend WithEvents chkSDoc As System.Windows.Forms.CheckBox
    Friend WithEvents chkMD As System.Windows.Forms.CheckBox
    Friend WithEvents chkSMD As System.Windows.Forms.CheckBox
    Friend WithEvents txtMaterials As System.Windows.Forms.TextBox
    Friend WithEvents chkMaterials As System.Windows.Forms.CheckBox
    Friend WithEvents txtPWU As System.Windows.Forms.TextBox
    Friend WithEvents chkPWU As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Dim at class level in a class declares Private fields, so these six tables are visible only
    ''' inside dlgFilter. Each is Nothing until assigned, so reading Rows or Columns before
    ''' assignment throws NullReferenceException.
    ''' </summary>
    Dim cmbDT1 As DataTable
    Dim cmbDT2 As DataTable
    Dim cmbDT3 As DataTable
    Dim cmbDT4 As DataTable
    Dim cmbDT5 As DataTable
    Dim cmbDT6 As DataTable

    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can bind to events of the dlgCodeFilter
    ''' instance held here; any handlers would need AddHandler. It is Nothing until assigned.
    ''' </summary>
    Private dlgCF As dlgCodeFilter

End Class

' Declares the controls of a Windows Forms schedule window and the form's own disposal. Most
' fields are Friend WithEvents controls, so other code in the assembly can reach them and attach
' handlers with Handles clauses. The pickers are declared in repeating groups of three: a ComboBox
' ending in R, a DateTimePicker ending in Time, and a ComboBox ending in Day, with the three
' sharing a prefix. Three private fields hold an Integer identifier, a ToolTip and a db reference.
' Dispose releases the designer component container before handing off to the base Form.
Imports BrineTia

Partial Public Class frmSchedule
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every field declared WithEvents can be named in a Handles clause, so renaming or removing
    ''' one breaks any handler bound to it by that name. Each field is Nothing until it is assigned
    ''' a control.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Splitter5 As System.Windows.Forms.Splitter
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each group of three shares a prefix: an R combo, a Time picker and a Day combo. New groups
    ''' added later (Sv, HF, NI, SI, PS) follow the same shape, so keep that shape when adding one.
    ''' </summary>
    Friend WithEvents cbxHR As System.Windows.Forms.ComboBox
    Friend WithEvents cbxHTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxHDay As System.Windows.Forms.ComboBox
    Friend WithEvents cbxDR As System.Windows.Forms.ComboBox
    Friend WithEvents cbxDTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxDDay As System.Windows.Forms.ComboBox
    Friend WithEvents cbxPR As System.Windows.Forms.ComboBox
    Friend WithEvents cbxPTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cbxSR As System.Windows.Forms.ComboBox
    Friend WithEvents cbxSTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxSDay As System.Windows.Forms.ComboBox
    Friend WithEvents cbxOR As System.Windows.Forms.ComboBox
    Friend WithEvents cbxOTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxODay As System.Windows.Forms.ComboBox
    Friend WithEvents cbxER As System.Windows.Forms.ComboBox
    Friend WithEvents cbxETime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxEDay As System.Windows.Forms.ComboBox
    Friend WithEvents cbxRR As System.Windows.Forms.ComboBox
    Friend WithEvents cbxRTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxRDay As System.Windows.Forms.ComboBox
    Friend WithEvents cbxUR As System.Windows.Forms.ComboBox
    Friend WithEvents cbxUTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxUDay As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The only TextBox on the form; it sits among the picker groups rather than in a group of its
    ''' own.
    ''' </summary>
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cbxNR As System.Windows.Forms.ComboBox
    Friend WithEvents cbxNTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbxNDay As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Declared next to btnSave as a second Button; because it is WithEvents, its click handling
    ''' can live in a Handles clause elsewhere in the class.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents cbxSvR As System.Windows.Forms.ComboBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents cbxSvTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents cbxSvDay As System.Windows.Forms.ComboBox
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cbxHFR As System.Windows.Forms.ComboBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents cbxHFTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label46 As System.Windows.Forms.Label
    ''' <summary>
    ''' The Day combos in the later groups end in lowercase "day" (cbxHFday, cbxNIday, cbxSIday,
    ''' cbxPSday). Visual Basic names are case-insensitive, so this spelling does not matter to the
    ''' compiler, but keep it when searching the code.
    ''' </summary>
    Friend WithEvents cbxHFday As System.Windows.Forms.ComboBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents cbxNIR As System.Windows.Forms.ComboBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents cbxNITime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents cbxNIday As System.Windows.Forms.ComboBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents cbxSIR As System.Windows.Forms.ComboBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents cbxSITime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents cbxSIday As System.Windows.Forms.ComboBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents cbxPSR As System.Windows.Forms.ComboBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents cbxPSTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents cbxPSday As System.Windows.Forms.ComboBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Panel with no Label or picker group tied to it by name, unlike the numbered panels.
    ''' </summary>
    Friend WithEvents PluginPanel As System.Windows.Forms.Panel
    Friend WithEvents Label43 As System.Windows.Forms.Label

    ''' <summary>
    ''' An Integer field, so it reads 0 until something assigns it. Any code that treats 0 as a real
    ''' identifier cannot tell it apart from an unset value.
    ''' </summary>
    Private m_ScheduleID As Integer
    ''' <summary>
    ''' Not declared WithEvents, so no Handles clause can bind to its events. It is Nothing until an
    ''' instance is created and assigned.
    ''' </summary>
    Private tTip As ToolTip
    ''' <summary>
    ''' Private and not WithEvents. It stays Nothing until assigned and lives as long as the form
    ''' instance.
    ''' </summary>
    Private objdb As db

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose is called explicitly, not from the finalizer. Only
        ' on that path is it correct to touch other managed objects. components stays Nothing when
        ' no container was ever created, so the null check stops a NullReferenceException in that
        ' case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form call runs whether disposing is True or False, and it runs after the
        ' container is released. It is what tears down the form's window and the controls it
        ' contains, so it must not be skipped or moved inside the If block.
        MyBase.Dispose(disposing)
    End Sub
End Class

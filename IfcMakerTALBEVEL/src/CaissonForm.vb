' Declares the designer-managed half of a partial Windows Forms class: the form's labels, picture
' box, button, colour dialog, panels and checkbox, four public state fields, and disposal of the
' designer component container.
Imports IfcMakerTALBEVEL.CaissonFormN.Languages.Keys

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CaissonForm
    Inherits System.Windows.Forms.Form
    'Form for visualising and modifing caisson properties

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the partial class attach to these controls through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents LabelK_Clr As Label
    Friend WithEvents PictureBoxK_Clr As PictureBox
    Friend WithEvents ButtonK_Clr As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents LabelK_m As Label
    Friend WithEvents LabelS_m As Label
    Friend WithEvents LabelH_m As Label
    Friend WithEvents LabelF_m As Label
    Friend WithEvents LabelN_m As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents CheckBoxK_A As CheckBox

    'Properties
    Public CC As Caisson
    Public updateSkip As Boolean
    Public compVal As Double
    Public LoadFlag As Boolean

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose call; when disposing is False,
            ' as on the finalizer path, they are left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This call sits in Finally so the base form is still disposed if releasing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

' Declares the controls and one state field for part of the UIForm Windows Forms class; Option
' Strict Off permits implicit narrowing conversions and late binding in this file.
Option Strict Off
Option Explicit On

Imports ICAOExpression

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class UIForm
	Inherits System.Windows.Forms.Form
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind methods to these controls' events.
    ''' </summary>
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtSOverrideThreadLength As System.Windows.Forms.TextBox
    Friend WithEvents lblSParamOverrideThreadLength As System.Windows.Forms.Label
    Friend WithEvents lblBParamOverrideThreadLength As System.Windows.Forms.Label
    Friend WithEvents txtBOverrideThreadLength As System.Windows.Forms.TextBox
    Private m_intSelectedTab As Integer
    Public PopupMenu As System.Windows.Forms.ContextMenu
End Class

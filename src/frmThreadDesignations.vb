' Lets the user pick one thread designation from a list built by ICAOStandard.ThreadingStandards,
' metric or not. GetSize fills the list, preselects the first entry, centers the form on
' g_pDlgInstance and shows it modally. OK or a double-click copies the chosen entry's diameter,
' callout and thread count into fields, which GetSize hands back through its ByRef arguments.
' m_pStandards exists only while GetSize runs, so the handlers that read it can work only during
' ShowDialog.
Option Strict Off
Option Explicit On

Imports ICAOCommon.ICECoreCompat
Imports IronCADCOMInterop.ICMODELLib
Friend Class frmThreadDesignations
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Results of the last pick, which GetSize reads after ShowDialog returns.
	''' </summary>
	Private m_dSize As Double
	Private m_szCallout As String
	Private m_bCancelled As Boolean
	Private m_dThreadCount As Double
	Private m_pStandards As ICAOStandard.ThreadingStandards
	
	''' <summary>
	''' List rows are 0-based but the standards' lookups are 1-based, so the third row (0-based 2)
	''' reads entry 3. With no row selected, the pick counts as cancelled.
	''' </summary>
	Private Sub SetDesignationSize()
		Dim i As Integer
		Dim Index As Integer
		If lstDesignations.SelectedItems.Count > 0 Then
			For i = 1 To lstDesignations.Items.Count
				If lstDesignations.GetSelected(i - 1) Then
					Index = i
					Exit For
				End If
			Next 
			m_dSize = m_pStandards.GetDiameter(Index)
			m_szCallout = m_pStandards.GetDesignation(Index)
			m_dThreadCount = m_pStandards.GetThreadCount(Index)
		Else
			m_bCancelled = True
		End If
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		m_bCancelled = True
		Me.Close()
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		m_bCancelled = False
		SetDesignationSize()
		Me.Close()
	End Sub
	
	Private Sub LoadDialogCaptions()
		cmdOK.Text = My.Resources.IDS_DG_BTN_OK
		cmdCancel.Text = My.Resources.IDS_DG_BTN_CANCEL
		Me.Text = My.Resources.IDS_THREAD_DESIGNATIONS
	End Sub
	
	Private Sub Form_Initialize()
		m_dSize = 0
		m_bCancelled = True
	End Sub
	
	Private Sub frmThreadDesignations_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim pSysUtils As ICAOCommon.ICSystemUtils
		pSysUtils = New ICAOCommon.ICSystemUtils
		pSysUtils.SetDefaultSystemFont(Me, True)
		LoadDialogCaptions()
	End Sub
	
	Public Function GetSize(ByRef Metric As Boolean, ByRef DesignationSize As Double, ByRef Callout As String, ByRef ThreadCount As Double) As Boolean
		Dim i As Integer
		m_pStandards = New ICAOStandard.ThreadingStandards
		m_pStandards.MajorDiameter = 0
		m_pStandards.Metric = Metric
		m_pStandards.SetDesignations()
		For i = 1 To m_pStandards.Designations
			lstDesignations.Items.Add(m_pStandards.GetDesignation(i))
		Next 
		If lstDesignations.Items.Count > 0 Then
			lstDesignations.SetSelected(0, True)
		End If
		' Centers on the owner: Left 100, Width 400 and this form's Width 200 give 100 + 200 - 100
		' = 200.
		Me.Left = CInt((g_pDlgInstance.Left + g_pDlgInstance.Width / 2) - Me.Width / 2)
		Me.Top = CInt((g_pDlgInstance.Top + g_pDlgInstance.Height / 2) - Me.Height / 2)
		Me.ShowDialog()
		DesignationSize = m_dSize
		Callout = m_szCallout
		ThreadCount = m_dThreadCount
		' Cleared only after the results have been copied out.
		m_pStandards = Nothing
		' True only when a designation was taken. Otherwise DesignationSize comes back 0.
		GetSize = Not m_bCancelled
	End Function
	
	
	Private Sub lstDesignations_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstDesignations.DoubleClick
		m_bCancelled = False
		SetDesignationSize()
		Me.Close()
	End Sub
End Class

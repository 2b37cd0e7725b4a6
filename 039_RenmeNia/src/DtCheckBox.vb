''' <summary>
''' A check box that maps a nullable boolean field value to its check state, and acts read-only
''' inside a DtViewBase when not editable. BxSetData turns Nothing or DBNull into BxClear and any
''' other value into Checked or Unchecked, and BxGetData reads the state back. Input is blocked in
''' WndProc by dropping mouse and key messages rather than by setting Enabled, so the box keeps its
''' enabled look.
''' </summary>
Public Class DtCheckBox
	Inherits AlmeTor.CheckBox
	Implements IDtControl, IFieldClass

	Public Sub New()
		MyBase.New()

		' New instances start not editable, so inside a DtViewBase they ignore clicks until
		' BxEditable is set to True.
		BxEditable = False

		Text = "" 'make sure we don't write field name to screen

		FlatStyle = System.Windows.Forms.FlatStyle.System

	End Sub

#Region "IDtControl"

	Public Sub BxClear() Implements IDtControl.BxClear
		If ThreeState Then
			CheckState = System.Windows.Forms.CheckState.Indeterminate
		Else
			Checked = False
		End If
	End Sub

	Public Property BxFieldId As String Implements IDtControl.BxFieldId

	Public Property BxTableId As String Implements IDtControl.BxTableId

	Friend Function BxGetData() As Object Implements IDtControl.BxGetData
		' Only a three-state box can report Nothing; a two-state box that was cleared reads back
		' False.
		If ThreeState Then
			Select Case CheckState
				Case System.Windows.Forms.CheckState.Indeterminate : Return Nothing
				Case System.Windows.Forms.CheckState.Unchecked : Return False
				Case System.Windows.Forms.CheckState.Checked : Return True
				Case Else : Return Nothing
			End Select
		Else
			Return Checked
		End If
	End Function

	Friend Sub BxSetData(value As Object) Implements IDtControl.BxSetData
		If value Is Nothing OrElse IsDBNull(value) Then
			BxClear()
		ElseIf Not CBool(value) Then
			CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			CheckState = System.Windows.Forms.CheckState.Checked
		End If
	End Sub

	Private m_BxEditable As Boolean

	Friend Property BxEditable As Boolean Implements IDtControl.BxEditable
		Get
			Return m_BxEditable
		End Get
		Set(value As Boolean)
			m_BxEditable = value
		End Set
	End Property

	Public Property BxImportant As Boolean Implements IFieldClass.BxImportant

	Public Property BxUserHidable As Boolean Implements IFieldClass.BxUserHidable

#End Region 'IDtControl

	Friend Sub BxSetMaxLength(maxLength As Integer) Implements IDtControl.BxSetMaxLength
		' There is no typed text here, so a length limit does not apply.
		Return
	End Sub

	Private Const WM_LBUTTONDOWN As Integer = &H201
	Private Const WM_LBUTTONUP As Integer = &H202
	Private Const WM_LBUTTONDBLCLK As Integer = &H203
	Private Const WM_KEYDOWN As Integer = &H100

	Private Function IsDisabledNicely() As Boolean
		' Blocking happens only when the direct parent is a DtViewBase; elsewhere a non-editable
		' box still toggles.
		Return Not m_BxEditable AndAlso TypeOf Parent Is DtViewBase
	End Function

	'start implement disabled for checkboxes
	Protected Overrides Sub WndProc(ByRef m As Message)
		Select Case m.Msg
			' Only clicks and key presses are dropped; painting and focus messages still pass.
			' Dropping WM_KEYDOWN also stops the space bar from toggling the box.
			Case WM_LBUTTONDOWN, WM_LBUTTONUP, WM_LBUTTONDBLCLK, WM_KEYDOWN
				If Not IsDisabledNicely() Then
					MyBase.WndProc(m)
				End If
			Case Else
				MyBase.WndProc(m)
		End Select
	End Sub
	Protected Overrides Sub OnGotFocus(e As EventArgs)
		MyBase.OnGotFocus(e)
		If IsDisabledNicely() Then
			'Enabled False then back True doesn't get the screen refreshed...
			'makes the focus ugly
			Enabled = False
			Enabled = True
		End If
	End Sub
	'end implement disabled checkboxes

End Class

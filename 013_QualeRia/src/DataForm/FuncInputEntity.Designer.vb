Imports System.ComponentModel

Namespace DataForm

Partial Public Class FuncInputEntity
    Inherits FuncIOEntityBase

    Private components As IContainer

    Public Sub New
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'FuncInputEntity
        '
        Me.EntityRole = ValtaRa.Constants.EntityRoles.INPUT
        Me.BxCaption = "Input"
        Me.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Colon
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblWIRE, Me.cboWire, Me.lblDtRJUnit, Me.txtRJValue, Me.lblRJValue, Me.lblTempScale, Me.cboTempScale, Me.lblRJMode, Me.cboRJMode, Me.lblMethod, Me.cboDIOMethod, Me.lblSensorType, Me.cboSensorType, Me.cboPressureType, Me.lblPressureType, Me.txtspan0, Me.lblRange, Me.txtSpan100, Me.lblSeparator, Me.cboUnit, Me.cboQuantity, Me.lblQuantity, Me.cboCategory, Me.lblCategory})
        Me.Name = "FuncInputEntity"
        Me.ResumeLayout(False)

    End Sub

End Class

End Namespace

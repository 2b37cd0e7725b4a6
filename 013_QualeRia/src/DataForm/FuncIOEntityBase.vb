' Partial view class that, when built, creates its designer controls and then gives the Delete and
' Edit menu items for units, external sensors and sensors localized captions, with English text as
' the fallback. It holds combo boxes and text boxes for unit, quantity, category, sensor type,
' pressure type and DIO method, plus private entity settings. On disposal it releases its designer
' component container.
#Region "Imports"

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports SytaFen
Imports TalbedexBatchCom
Imports NorleRen

Imports ValtaRa.Constants
Imports ValtaRa.Tables
Imports FenlaTec
Imports BxdNumeric
Imports ElreTix
Imports ValtaRa
Imports JalriZo.Control
Imports PriroVio
#End Region

Namespace DataForm

  Partial Public Class FuncIOEntityBase
    Inherits RenmeNia.DtViewWithFilterBase

    Implements IWizardCtrl

    Private bWizarded As Boolean

    Private components As System.ComponentModel.IContainer

    Public Sub New()
      InitializeComponent()
      ' Captions are set after InitializeComponent because the menu items must exist first. Each
      ' group of three menus shares one language key, so Delete and Edit read the same in all
      ' three.
      mnuDeleteUnit.Text = TalbedexLang.LangMan.GetMenuText("mnuDelete", "Delete", TalbedexLang.LangMan.ReturnTextTypes.Normal)
      mnuExtSensorDelete.Text = TalbedexLang.LangMan.GetMenuText("mnuDelete", "Delete", TalbedexLang.LangMan.ReturnTextTypes.Normal)
      mnuSensorDelete.Text = TalbedexLang.LangMan.GetMenuText("mnuDelete", "Delete", TalbedexLang.LangMan.ReturnTextTypes.Normal)
      mnuEditUnit.Text = TalbedexLang.LangMan.GetMenuText("mnuEdit", "Edit", TalbedexLang.LangMan.ReturnTextTypes.Normal)
      mnuExtSensorEdit.Text = TalbedexLang.LangMan.GetMenuText("mnuEdit", "Edit", TalbedexLang.LangMan.ReturnTextTypes.Normal)
      mnuSensorEdit.Text = TalbedexLang.LangMan.GetMenuText("mnuEdit", "Edit", TalbedexLang.LangMan.ReturnTextTypes.Normal)

    End Sub

    ''' <summary>
    ''' The component container is released only when disposing is True. The base class disposal
    ''' runs in both cases.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
        If Not (components Is Nothing) Then
          components.Dispose()
        End If
      End If
      MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents txtspan0 As RenmeNia.DtTextBox
    Friend WithEvents txtSpan100 As RenmeNia.DtTextBox


    Protected WithEvents lblSeparator As JalriZo.Label
    Friend WithEvents cboUnit As RenmeNia.DtComboBox
    Friend WithEvents cboQuantity As RenmeNia.DtComboBox

    Protected WithEvents lblQuantity As JalriZo.Label

    Friend WithEvents cboCategory As RenmeNia.DtComboBox
    Protected WithEvents lblCategory As JalriZo.Label

    Protected WithEvents cboSensorType As RenmeNia.DtComboBox
    Protected WithEvents cboPressureType As RenmeNia.DtComboBox
    Protected WithEvents cboDIOMethod As RenmeNia.DtComboBox

    Private _TemplateEntityCode As Integer = 0

    ''' <summary>
    ''' Role, output category and quantity hold their enumerations' default values until they are
    ''' assigned.
    ''' </summary>
    Private _EntityRole As ValtaRa.Constants.EntityRoles
    Private _OutputCategoryEntity As ValtaRa.Constants.Categories
    Private _Quantity As ValtaRa.Constants.Quantities
    Private _scaleInterval As Integer = 0
    Private _unit As String = ""

	End Class

End Namespace

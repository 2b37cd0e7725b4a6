Imports System.Data.OleDb
Imports System.ComponentModel
Imports CytaTor
Imports ValleRo
Imports PrivoTia
Imports ValtaRa

Partial Public Class DbIOCalibrator
	Inherits Component

#Region "Private Fields"
	Private _dbIOQuantity As DbIOQuantity

	' objects for handling DB processing
	Protected WithEvents cmdGetCalibratorCodeFromModComname As OleDbCommand
	''' <summary>
	''' Protected, so derived classes can reach these commands. As WithEvents fields, renaming one
	''' breaks any Handles clause that names it.
	''' </summary>
	Protected WithEvents cmdGetCalibratorCodeFromModId As OleDbCommand
	Protected WithEvents cmdGetCalIDByCode As OleDbCommand
	Protected WithEvents cmdGetModIDByCode As OleDbCommand
	Protected WithEvents cmdGetModelFromCommName As OleDbCommand
	Protected WithEvents cmdGetInactiveCalibrators As OleDbCommand
	Protected WithEvents cmdGetInactiveCalibratorModules As OleDbCommand
	Protected WithEvents cmdUpdateCalModCodeInModRange As OleDbCommand
	Protected WithEvents cmdDeleteFromModRange As OleDbCommand
	Protected WithEvents cmdGetModuleSpecByRangeName As OleDbCommand
	Protected WithEvents cmdGetModuleSpecs As OleDbCommand
	Protected WithEvents cmdUpdateRemovedModuleModel As OleDbCommand
	Protected WithEvents cmdUpdateRemovedCalibratorModel As OleDbCommand
	Protected WithEvents cmdInsertCalibrator As OleDbCommand
	Protected WithEvents cmdGetCalibrator As OleDbCommand
	Protected WithEvents cmdUpdateCalibratorAccessibility As OleDbCommand
    Protected WithEvents cmdUpdateCalibratorModuleAccessibility As OleDbCommand
    Protected WithEvents cmdGetRecommendedCalibrators As OleDbCommand
	Protected WithEvents cmdGetCalibratorCodeFromModIdAndManufacturer As OleDbCommand
	Protected WithEvents cmdGetCalCodeFromCalIDAndManufacturer As OleDbCommand
	Protected WithEvents cmdGetCalibCodeUsingManufacturer As OleDbCommand
	Protected WithEvents cmdGetCalModuleCodeFromModIdAndManufacturer As OleDbCommand
	Protected WithEvents cmdGetModuleCodeUsingManufacturer As OleDbCommand
	Protected WithEvents cmdGetCalModuleCodeFromModComnameUsingManufacturer As OleDbCommand
	''' <summary>
	''' This field and the two module lookups below are typed as TalbedexDbCommand, not
	''' OleDbCommand, so they expose that type's members and events; changing the type changes what
	''' callers and handlers can bind to.
	''' </summary>
	Friend WithEvents cmdGetCalibratorCodeFromModComnameUsingManufacturer As TalbedexDbCommand
    ''' <summary>
    ''' ArrayList stores its items as Object, so nothing checks at compile time what goes in.
    ''' Readers must cast each item to the type the writer stored.
    ''' </summary>
    Private _isModuleAdded As ArrayList
#End Region


    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Holds the components of this Component. It is separate from the command fields above.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Also an untyped ArrayList, so the same casting rule applies as for _isModuleAdded.
    ''' </summary>
    Private _LogRows As ArrayList

    'Aldero, Fluke, Druck and Omega adapted calibrators

End Class

Imports FensaVik.DbDefinitions

Partial Public Class DbhDBConversion
    Inherits DbhBase

#Region "        Conversions"

    ''' <summary>
    ''' Runs the 1.11 steps in a fixed order. First the EVENTHISTORY default constraint is dropped,
    ''' then the yes/no columns are converted to tinyint, then the REPORTEXCLUDE row is inserted,
    ''' then the auxiliary views are dropped. After that, duplicate channel numbers are corrected
    ''' and the progress bar is advanced. Only the column conversions and the channel correction let
    ''' an exception escape. The other blocks swallow any error and carry on.
    ''' </summary>
    Private Sub ConvertToVersion_1_11(ByVal connection As OleDb.OleDbConnection,
            ByVal transaction As OleDb.OleDbTransaction)
        ' Eliminar las restricciones por defecto del campo ISHISTORYEXCLUDED en la tabla
        ' EVENTHISTORY creadas por error al establecer el valor por defecto por la propiedad
        ' EVENTCLASS.ISHISTORYEXCLUDED. Para que la conversión funcione se debe ejecutar en
        ' SQLServer o Access o ambos. Si esto no se hace, al convertir a 1.11, se produce un error
        ' al convertir los campos REMOVED y REVIEWED
        Try
            ' The constraint has to be gone before the EVENTHISTORY columns are altered below. Any
            ' exception is ignored, so a database without this named constraint still converts.
            ExecuteConversionSentence("ALTER TABLE EVENTHISTORY " &
                "DROP DF_EVENTHISTORY_ISHISTORYEXCLUDED", connection, transaction)
        Catch ex As Exception
        End Try
        ' Convertir todos los campos REMOVED, POSITION, ISINPUT, ISOUTPUT, SWERRORDIRECTION, REVIEWED
        ' ISNEWEST, ISVALIDREPEAT, POSITION, ISTEMP, ISSYSTEM, ISVALIDEVENT, OUTPUTERR y ENVIRONMENT a tinyint
        Try
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE ACCEPTANCE ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE ACCEPTANCE ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' existía un campo effectivo de tipo binary
            ExecuteConversionSentence("ALTER TABLE [ACTION] ALTER COLUMN VIEWONLY tinyint", connection, transaction)
            ' Realmente ni siquiera existe el campo SECURITY por si lo han agragado manualmente
            ExecuteConversionSentence("ALTER TABLE [ACTION] ALTER COLUMN SECURITY tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE ADVANCEMENT ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALIBHIER ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALIBRATOR ALTER COLUMN ISNEWEST tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALIBRATOR ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALMODEL ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALMODULE ALTER COLUMN ISNEWEST tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALMODULE ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPOINT ALTER COLUMN ECALCULATE tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPOINTHISTORY ALTER COLUMN ECALCULATE tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN QUALITY tinyint", connection, transaction)

            ' ACCESS: Existía un campo efectivo ya de tipo binary
            ' SQLCE: El campo no existía estaba presente como CHAR
            ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN ENVIRONMENT tinyint", connection, transaction)

            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN FIELDCAL tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN OUTPUTPOINTS tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN SWAUTOTESTING tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN SWPRESCANNING tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN UFBOOLEAN1 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN UFBOOLEAN2 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN UFBOOLEAN3 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN UFBOOLEAN4 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN UFBOOLEAN5 tinyint", connection, transaction)

            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN QUALITY tinyint", connection, transaction)
            ' ACCESS: Existía un campo efectivo ya de tipo binary
            ' SQLCE: El campo no existía estaba presente como CHAR
            ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN ENVIRONMENT tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN FIELDCAL tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN OUTPUTPOINTS tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN SWAUTOTESTING tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN SWPRESCANNING tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN UFBOOLEAN1 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN UFBOOLEAN2 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN UFBOOLEAN3 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN UFBOOLEAN4 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN UFBOOLEAN5 tinyint", connection, transaction)

            'Hay campos CalPassed e IsValidRepeat en la tabla CalRepeat
            ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ALTER COLUMN CALPASSED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ALTER COLUMN ISVALIDREPEAT tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ALTER COLUMN UFBOOLEAN1 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ALTER COLUMN UFBOOLEAN2 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ALTER COLUMN UFBOOLEAN3 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ALTER COLUMN UFBOOLEAN4 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ALTER COLUMN UFBOOLEAN5 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CATEGORY ALTER COLUMN ISINPUT tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CATEGORY ALTER COLUMN ISOUTPUT tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE CATEGORY ALTER COLUMN REMOVED tinyint", connection, transaction)

            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE COMMPROTOCOL ALTER COLUMN REMOVED tinyint", connection, transaction)

            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE DBLOG ALTER COLUMN REVIEWED tinyint", connection, transaction)

            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE DEVICE ALTER COLUMN AUTOCREATED tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE DEVICE ALTER COLUMN UFBOOLEAN1 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE DEVICE ALTER COLUMN UFBOOLEAN2 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE DEVICE ALTER COLUMN UFBOOLEAN3 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE DEVICE ALTER COLUMN UFBOOLEAN4 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE DEVICE ALTER COLUMN UFBOOLEAN5 tinyint", connection, transaction)

            ' Menos con el campo AUTOCREATED que ya existía como binary los demás eran realmente
            ' inexistentes siendo necesario agregarlos aunque habían algunos añadidos manualmente
            ExecuteConversionSentence("ALTER TABLE DEVICEHISTORY ALTER COLUMN AUTOCREATED tinyint", connection, transaction)
            ' Menos con el campo AUTOCREATED que ya existía como binary los demás eran realmente
            ' inexistentes siendo necesario agregarlos aunque habían algunos añadidos manualmente
            ExecuteConversionSentence("ALTER TABLE DEVICEHISTORY ALTER COLUMN UFBOOLEAN1 tinyint", connection, transaction)
            ' Menos con el campo AUTOCREATED que ya existía como binary los demás eran realmente
            ' inexistentes siendo necesario agregarlos aunque habían algunos añadidos manualmente
            ExecuteConversionSentence("ALTER TABLE DEVICEHISTORY ALTER COLUMN UFBOOLEAN2 tinyint", connection, transaction)
            ' Menos con el campo AUTOCREATED que ya existía como binary los demás eran realmente
            ' inexistentes siendo necesario agregarlos aunque habían algunos añadidos manualmente
            ExecuteConversionSentence("ALTER TABLE DEVICEHISTORY ALTER COLUMN UFBOOLEAN3 tinyint", connection, transaction)
            ' Menos con el campo AUTOCREATED que ya existía como binary los demás eran realmente
            ' inexistentes siendo necesario agregarlos aunque habían algunos añadidos manualmente
            ExecuteConversionSentence("ALTER TABLE DEVICEHISTORY ALTER COLUMN UFBOOLEAN4 tinyint", connection, transaction)
            ' Menos con el campo AUTOCREATED que ya existía como binary los demás eran realmente
            ' inexistentes siendo necesario agregarlos aunque habían algunos añadidos manualmente
            ExecuteConversionSentence("ALTER TABLE DEVICEHISTORY ALTER COLUMN UFBOOLEAN5 tinyint", connection, transaction)

            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE DIOMETHOD ALTER COLUMN ISINPUT tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE DIOMETHOD ALTER COLUMN ISOUTPUT tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE DIOMETHOD ALTER COLUMN REMOVED tinyint", connection, transaction)

            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE DUEDATEMODE ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE ENTITYROLE ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE EVENTCLASS ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE EVENTHISTORY ALTER COLUMN ISVALIDEVENT tinyint", connection, transaction)

            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FORMULA ALTER COLUMN ISSWITCHFORMULA tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FORMULA ALTER COLUMN REMOVED tinyint", connection, transaction)

            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNC ALTER COLUMN OUTPUTERR tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNC ALTER COLUMN UFBOOLEAN1 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNC ALTER COLUMN UFBOOLEAN2 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNC ALTER COLUMN UFBOOLEAN3 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNC ALTER COLUMN UFBOOLEAN4 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNC ALTER COLUMN UFBOOLEAN5 tinyint", connection, transaction)

            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNCHISTORY ALTER COLUMN OUTPUTERR tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNCHISTORY ALTER COLUMN UFBOOLEAN1 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNCHISTORY ALTER COLUMN UFBOOLEAN2 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNCHISTORY ALTER COLUMN UFBOOLEAN3 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNCHISTORY ALTER COLUMN UFBOOLEAN4 tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE FUNCHISTORY ALTER COLUMN UFBOOLEAN5 tinyint", connection, transaction)

            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE INTERVALMODE ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE LOGDESCTEMPLATE ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE MANUFACTUR ALTER COLUMN REMOVED tinyint", connection, transaction)

            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE MEASUNIT ALTER COLUMN ISNEWEST tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE MEASUNIT ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE MODEL ALTER COLUMN REMOVED tinyint", connection, transaction)
            ' Beta1 no tiene campo
            ' ACCESS: Existía un campo efectivo ya de tipo binary la cual no se utilizó
            ExecuteConversionSentence("ALTER TABLE MODLEVEL ALTER COLUMN REMOVED tinyint", connection, transaction)

            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE MODRANGE ALTER COLUMN ISMANUFSPEC tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE MODRANGEHISTORY ALTER COLUMN ISMANUFSPEC tinyint", connection, transaction)

            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE MODULEMODEL ALTER COLUMN EXTERNAL tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE MODULEMODEL ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE MODULETYPE ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE PCONNECT ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE PERSON ALTER COLUMN ISNEWEST tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE PERSON ALTER COLUMN ISSUPERVISOR tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE PERSON ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE PMEDIUM ALTER COLUMN REMOVED tinyint", connection, transaction)

            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POINTSCALABILITY ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POINTSCALE ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POINTSTABILITY ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POLYDEGREE ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POSITION ALTER COLUMN UFBOOLEAN1 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POSITION ALTER COLUMN UFBOOLEAN2 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POSITION ALTER COLUMN UFBOOLEAN3 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POSITION ALTER COLUMN UFBOOLEAN4 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POSITION ALTER COLUMN UFBOOLEAN5 tinyint", connection, transaction)

            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POSITIONHISTORY ALTER COLUMN UFBOOLEAN1 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POSITIONHISTORY ALTER COLUMN UFBOOLEAN2 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POSITIONHISTORY ALTER COLUMN UFBOOLEAN3 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POSITIONHISTORY ALTER COLUMN UFBOOLEAN4 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE POSITIONHISTORY ALTER COLUMN UFBOOLEAN5 tinyint", connection, transaction)
            '' Existía un campo efectivo ya de tipo binary
            ExecuteConversionSentence("ALTER TABLE PRESSTYPE ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' El cambio en Access es un cambio de la red local que el usuario
            '' no hizo y que permitió pasar de 1.00 a 1.01 y que luego no permitio el paso 1.01 a 1.11 al existir
            '' un campo nuevo
            ExecuteConversionSentence("ALTER TABLE QUANTITY ALTER COLUMN ISINPUT tinyint", connection, transaction)
            '' El cambio en Access es un cambio de la red local que el usuario
            '' no hizo y que permitió pasar de 1.00 a 1.01 y que luego no permitio el paso 1.01 a 1.11 al existir
            '' un campo nuevo
            ExecuteConversionSentence("ALTER TABLE QUANTITY ALTER COLUMN ISOUTPUT tinyint", connection, transaction)
            '' El cambio en Access es un cambio de la red local que el usuario
            '' no hizo y que permitió pasar de 1.00 a 1.01 y que luego no permitio el paso 1.01 a 1.11 al existir
            '' un campo nuevo
            ExecuteConversionSentence("ALTER TABLE QUANTITY ALTER COLUMN REMOVED tinyint", connection, transaction)

            '' El campo ISSYSTEM no existia siendo agregado como parte de la red
            '' local lo que permitió pasar de la version1.00 a la 1.01 y quedo pendiente el paso de la 1.01 a la
            '' 1.11
            ExecuteConversionSentence("ALTER TABLE QUERY ALTER COLUMN POSITION tinyint", connection, transaction)
            '' El campo ISSYSTEM no existia siendo agregado como parte de la red
            '' local lo que permitió pasar de la version1.00 a la 1.01 y quedo pendiente el paso de la 1.01 a la
            '' 1.11
            ExecuteConversionSentence("ALTER TABLE QUERY ALTER COLUMN HISTORY tinyint", connection, transaction)

            '' El campo ISSYSTEM no existia siendo agregado como parte de la red
            '' local lo que permitió pasar de la version1.00 a la 1.01 y quedo pendiente el paso de la 1.01 a la
            '' 1.11
            ExecuteConversionSentence("ALTER TABLE QUERY ALTER COLUMN ISSYSTEM tinyint", connection, transaction)

            '' El campo ISSYSTEM no existia siendo agregado como parte de la red
            '' local lo que permitió pasar de la version1.00 a la 1.01 y quedo pendiente el paso de la 1.01 a la
            '' 1.11
            ExecuteConversionSentence("ALTER TABLE QUERY ALTER COLUMN ISTEMP tinyint", connection, transaction)

            '' Existía un campo ERRCALC de tipo binary
            ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ALTER COLUMN ERRCALC tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ALTER COLUMN POINTPASSED tinyint", connection, transaction)

            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE REPORTLAYOUT ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' En la red local no está anexado este campo por tanto su conversión se hace manualmente
            ExecuteConversionSentence("ALTER TABLE REPORTTYPE ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo REMOVED en la tabla RJMODE de tipo binary
            ExecuteConversionSentence("ALTER TABLE RJMODE ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo REMOVED en la tabla SENSORFAMILY de tipo binary
            ExecuteConversionSentence("ALTER TABLE SENSORFAMILY ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE SENSORTYPE ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' En la red local no está anexado este campo al añadirlo en MS Access cuando se cambio a minusculas
            ExecuteConversionSentence("ALTER TABLE SETDESCRIPTION ALTER COLUMN POSITION tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE SIGNATURE ALTER COLUMN ISAPPROVED tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE SIGNSTATUS ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE STARTDATEMODE ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE SUPERPOSMETHOD ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE SWERRORDIRECTION ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ALTER COLUMN SETERRCALC tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ALTER COLUMN SETPASSED tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ALTER COLUMN RESETERRCALC tinyint", connection,
                transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ALTER COLUMN RESETPASSED tinyint", connection,
                transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE TEMPERATURESCALE ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE TRANSFERFUNCTION ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE WAVEFORM ALTER COLUMN REMOVED tinyint", connection, transaction)
            '' Existía un campo de tipo binary
            ExecuteConversionSentence("ALTER TABLE WIRECOUNT ALTER COLUMN REMOVED tinyint", connection, transaction)
        Catch ex As Exception
            ' Unlike the blocks around it, a failing column conversion is rethrown with its
            ' original stack trace. The ALTER statements after the failing one are not run, and
            ' the method stops here.
            Throw
        End Try

        ' Se debe agregar el nuevo elemento
        Try
            ' Any exception from this insert is swallowed, so a failed insert does not stop the
            ' conversion.
            ExecuteConversionSentence(
                "INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('CALPROCEDUREHISTORY','EXCEPTIONREPORTCODE')",
                connection, transaction)
        Catch ex As Exception
        End Try
        ' Se deben borrar las vistas activas
        Try
            ' Se debe borrar la vista auxiliar
            ExecuteConversionSentence("DROP VIEW CALNTIME", connection, transaction)
        Catch ex As Exception
        End Try
        Try
            ' Se debe borrar la vista auxiliar
            ExecuteConversionSentence("DROP VIEW MODULEMODELS", connection, transaction)
        Catch ex As Exception
        End Try
        Try
            ' Existia la vista en la red local
            ExecuteConversionSentence("DROP VIEW POSFUNDEV", connection, transaction)
        Catch ex As Exception
        End Try
        ' Ajuste del número de canal a los elementos de Función con dispositivo asociado
        DeviceFunctionChannelNumberCorrection(connection, transaction)
        ' Avance de la Barra de Progreso Contador
        _updateProgressBar.Invoke(1)
    End Sub

    ''' <summary>
    ''' Gives every function of a device its own channel number. Functions with no device are left
    ''' alone, as are rows whose channel is above every number handed out before on their device.
    ''' Every selected row must have a non-null DEVCODE and CHANNELNUMBER, because CType from DBNull
    ''' to Integer throws.
    ''' </summary>
    Private Sub DeviceFunctionChannelNumberCorrection(ByVal connection As OleDb.OleDbConnection,
            ByVal transaction As OleDb.OleDbTransaction)
        Dim cmd As IDbCommand = Nothing
        Dim sentence As New Text.StringBuilder
        Dim reader As IDataReader = Nothing
        Dim devCode As Integer
        Dim tempChannelNumber As Integer
        Dim channelNumber As Integer
        ' Holds one Funct per row that needs a new channel number. The changes are collected here
        ' during the read and written afterwards.
        Dim functionChannels As New ArrayList
        ' Seleccionar los elementos ordenados por el Código de Dispositivo y el Número de Canal
        Try
            ' The same builder is reused for the SELECT and then for every UPDATE, so it is
            ' cleared before each statement is built.
            sentence.Length = 0
            sentence.Append("SELECT FUNCCODE, DEVCODE, CHANNELNUMBER FROM FUNC ")
            ' Rows with a null DEVCODE are excluded here, so they are never renumbered.
            sentence.Append("WHERE(DEVCODE IS NOT NULL) ORDER BY DEVCODE, CHANNELNUMBER")
            cmd = New OleDb.OleDbCommand(sentence.ToString(), connection, transaction)
            ' Only one result set is expected, since the statement is a single SELECT.
            reader = cmd.ExecuteReader(CommandBehavior.SingleResult)
            Do While reader.Read()
                ' A row is renumbered when its stored CHANNELNUMBER is not above the last number
                ' handed out on the same device. Because the
                ' query is sorted by DEVCODE and CHANNELNUMBER, all functions of one device that
                ' share a channel come out next to each other.
                If devCode = CType(reader("DEVCODE"), Integer) AndAlso
                        CType(reader("CHANNELNUMBER"), Integer) <= channelNumber Then
                    ' Only FuncCode and the new ChannelNumber are set. The UPDATE below uses
                    ' nothing else from this object.
                    Dim tmpfunct As New Funct
                    tmpfunct.FuncCode = CType(reader("FUNCCODE"), Integer)
                    ' Each extra copy of a channel gets one more than the last number handed out
                    ' on this device. For example, device 5 with stored channels 1, 1, 1, 4 ends
                    ' up as 1, 2, 3, 4: the first row keeps 1, and the next two become 2 and 3.
                    tmpfunct.ChannelNumber = channelNumber + 1
                    ' The running counter moves with each renumbered row, so a third or fourth
                    ' duplicate keeps counting upward instead of reusing the same new number.
                    channelNumber = channelNumber + 1
                    functionChannels.Add(tmpfunct)
                Else
                    ' A row on another device, or whose channel is above the running counter, keeps
                    ' its stored number, and the running counter restarts from that value.
                    channelNumber = CType(reader("CHANNELNUMBER"), Integer)
                End If
                ' The device and stored channel are remembered after every row, renumbered or not,
                ' so the next row is compared with what is in the table.
                devCode = CType(reader("DEVCODE"), Integer)
                ' This is the stored value from the row, not the renumbered one. The comparison
                ' itself uses the running counter.
                tempChannelNumber = CType(reader("CHANNELNUMBER"), Integer)
            Loop
        Catch exc As OleDb.OleDbException
            ' Only OleDbException is caught and rethrown. Any other exception also propagates, and
            ' the Finally block runs in both cases.
            Throw
        Finally
            ' The reader stays Nothing if ExecuteReader threw, so it is closed only when it was
            ' opened.
            If Not reader Is Nothing Then
                reader.Close()
            End If
            cmd.Dispose()
        End Try
        ' The UPDATE statements run only after the reader is closed in the Finally block. An OleDb
        ' connection cannot run another command while a data reader on it is still open.
        If functionChannels.Count > 0 Then
            Try
                ' Each collected function is written with its own UPDATE, in the same order the
                ' rows were read.
                For Each tmpFunct As Funct In functionChannels
                    sentence.Length = 0
                    ' The new channel and the FUNCCODE are Integers appended directly into the
                    ' statement, so no quoting is needed.
                    sentence.Append("UPDATE FUNC SET CHANNELNUMBER = ")
                    sentence.Append(tmpFunct.ChannelNumber)
                    sentence.Append(" WHERE (FUNCCODE = ")
                    sentence.Append(tmpFunct.FuncCode)
                    sentence.Append(")")
                    ' Each statement gets its own command on the same connection and transaction,
                    ' so the updates belong to the conversion transaction.
                    cmd = New OleDb.OleDbCommand(sentence.ToString(), connection, transaction)
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                Next
            Catch exc As OleDb.OleDbException
                ' An OleDbException on any UPDATE stops the loop, so the remaining functions keep
                ' their old channel numbers. The exception goes to the caller.
                Throw
            End Try
        End If
    End Sub

#End Region

End Class

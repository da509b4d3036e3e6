' Holds two data helpers. One copies a DataRow into the public fields of an object by reflection,
' falling back to a defaults object of the same type, and reports the outcome through a
' ReturnValue. The other logs an SqlCommand's text with the parameter values written in, but only
' when development debugging is on.
Imports System.Data.SqlClient
Imports System.Reflection

Public Class DatabaseOperations

    ''' <summary>
    ''' Objekt mit 1 Datensatz laden
    ''' Wenn kein Datensatz geladen werden kann, werden die Default-Werte in obj übertragen.
    ''' benötigt Reflection
    ''' </summary>
    Public Shared Function ObjektLadenAusDataRowReflection(ByRef obj As Object, ByRef objDefaults As Object, ByVal dr As DataRow) As ReturnValue

        NLogger.Log.Trace()

        Dim ret As New ReturnValue(False)

        ' Counts columns that could not be copied; only when this equals the column count are all
        ' defaults copied instead.
        Dim iError As Integer = 0

        Try

            ' The types must be identical, because default values are read from objDefaults
            ' through the field descriptors of obj's type.
            If obj.GetType IsNot objDefaults.GetType Then
                ret.SetValues(False, "Die Objekte 'obj' und 'objDefaults' sind nicht vom selben Typ!")
                Exit Try
            End If

            For iC As Integer = 0 To dr.ItemArray.Count - 1

                Try

                    Dim sPropname As String = dr.Table.Columns(iC).ColumnName
                    ' Only a public field named exactly like the column is found; a column with no
                    ' such field gives Nothing here.
                    Dim fn As FieldInfo = obj.GetType.GetField(sPropname)

                    If fn.IsPublic Then

                        Dim oValue As Object = Globales.IstDBNull(dr.Item(sPropname), fn.GetValue(objDefaults))

                        CallByName(obj, sPropname, CallType.Set, oValue)

                    End If

                Catch ex As NullReferenceException
                    iError += 1
                    'Wird erzeugt, falls imer Feldname nicht als Prperty in Modell/Objekt definiert
                Catch ex As Exception
                    iError += 1
                    NLogger.Log.Error(ex)
                End Try


            Next

            ' Success holds even when some columns failed; for example, 3 columns with 1 unknown
            ' name set 2 fields and still succeed.
            ret.Success = True

            ' When every column fails, for example 3 of 3, obj receives all defaults and Success
            ' becomes False. An empty row has no failures and stays successful.
            If iError > 0 AndAlso iError = dr.ItemArray.Count Then
                Try
                    Dim fieldInfos = objDefaults.GetType.GetFields()
                    For Each fieldInfo In fieldInfos
                        CallByName(obj, fieldInfo.Name, CallType.Set, fieldInfo.GetValue(objDefaults))
                    Next
                    ret.SetValues(False, "Datensatz konnte nicht geladen werden, es wurden alle Defaultwerte übernommen.")
                Catch ex As Exception
                    NLogger.Log.Error(ex)
                    ret.SetValues(False, "Datensatz konnte nicht geladen werden, es konnten auch keine Defaultwerte übernommen werden.")
                End Try
            End If


        Catch ex As Exception
            ret.SetValues(False, ex.Message)
            NLogger.Log.Error(ex)
        Finally

        End Try

        Return ret

    End Function


    ''' <summary>
    ''' Only in development debug mode, writes the command text to the log with each parameter name
    ''' replaced by its value. String parameters are quoted, and null values appear as NULL.
    ''' </summary>
    Public Shared Sub DebugPrintSqlQuery(cmd As SqlCommand)

        If Globales.JV_DEBUG_DEV Then

            Dim cmdText As String = cmd.CommandText

            For Each sp As SqlParameter In cmd.Parameters
                If sp.DbType = DbType.String Then
                    Dim val As String = Globales.IstDBNull(sp.Value, "NULL")
                    If val <> "NULL" Then
                        val = "'" & val & "'"
                    End If
                    ' The replacement is plain text, so a parameter such as @Id also rewrites the
                    ' start of @Id2.
                    cmdText = cmdText.Replace(sp.ParameterName, val)
                Else
                    cmdText = cmdText.Replace(sp.ParameterName, Globales.IstDBNull(sp.Value, "NULL").ToString)
                End If
            Next

            NLogger.Log.Info(cmdText)

        End If


    End Sub


End Class

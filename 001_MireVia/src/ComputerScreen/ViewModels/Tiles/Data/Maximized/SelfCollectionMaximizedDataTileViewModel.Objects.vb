Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon

Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized

    Partial Public Class SelfCollectionMaximizedDataTileViewModel

        ''' <summary>
        ''' The SNMP objects the agent collected from this computer (table computercollectedsnmp),
        ''' by name, with their last value and the statistics kept over the collected values.
        ''' </summary>
        Private Function GetObjects(unitOfWork As IUnitOfWork) As ObservableCollection(Of SelfCollectionObjectViewModel)
            Dim result As New ObservableCollection(Of SelfCollectionObjectViewModel)
            Dim query = AsyncHelpers.FormattedStringToParameterizedQuery(
                "SELECT `OIDKey`, `OIDName`, `CollectedValue`, `ValueAverage`, `ValueCount`, `ValueMin`, `ValueMax`, `ValueLast`, `InterpretAs`, `LastUpdate` FROM `computercollectedsnmp` WHERE `ComputerId` = {0} ORDER BY `OIDName`;",
                ObjectId)
            Using connection = New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
                Using data As DataSet = connection.ExecuteQuery(query)
                    If Not SqlHelper.IsDataSetPopulated(data) Then Return result
                    For Each row As DataRow In data.Tables(0).Rows
                        result.Add(New SelfCollectionObjectViewModel With {
                            .ObjectID = row("OIDKey").ToString(),
                            .Name = row("OIDName").ToString(),
                            .Value = row("CollectedValue").ToString(),
                            .Average = Convert.ToDouble(row("ValueAverage")),
                            .Count = Convert.ToInt32(row("ValueCount")),
                            .Min = Convert.ToDouble(row("ValueMin")),
                            .Max = Convert.ToDouble(row("ValueMax")),
                            .LastValue = Convert.ToDouble(row("ValueLast")),
                            .ValueType = CType(Convert.ToInt32(row("InterpretAs")), ManagedEnums.SnmpValueType),
                            .LastUpdate = If(IsDBNull(row("LastUpdate")), Date.MinValue, Convert.ToDateTime(row("LastUpdate")))
                        })
                    Next
                End Using
            End Using
            Return result
        End Function

    End Class
End Namespace

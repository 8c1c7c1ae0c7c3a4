Imports EvvaLin.Data.Access
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace EvvaLinData
    ''' <summary>
    ''' Rules of the data access that computer screen tiles rest on: an extra field's value falls
    ''' back to the field's default (the row of object 0), and only the probe collection templates
    ''' that target computers are offered for self collection.
    ''' </summary>
    Public Class AccessRulesTests
        Implements IDisposable

        Private ReadOnly _fieldId As Integer = New Random().Next(900000000, 999999999)
        Private ReadOnly _name As String = "A-test " & Guid.NewGuid().ToString("N")

        Public Sub Dispose() Implements IDisposable.Dispose
            TestDatabase.Scalar("DELETE FROM extrafielddata WHERE ExtraFieldID = @id", New MySqlParameter("@id", _fieldId))
            TestDatabase.Scalar("DELETE FROM probecollectiontemplates WHERE TemplateName LIKE @name", New MySqlParameter("@name", _name & "%"))
        End Sub

        <Fact>
        Public Sub ExtraFieldValue_OfAnObjectWithout_IsTheFieldsDefault()
            TestDatabase.Scalar("INSERT INTO extrafielddata (ID, ExtraFieldID, Value) VALUES (0, @id, 'default'), (5, @id, 'own')", New MySqlParameter("@id", _fieldId))

            Using uow = New UnitOfWorkFactory("http://127.0.0.1/", "admin", "admin").CreateUnitOfWork()
                Assert.Equal("own", uow.ExtraFieldData.GetByIdAndExtraFieldIdOrDefault(5, _fieldId).Value)
                Assert.Equal("default", uow.ExtraFieldData.GetByIdAndExtraFieldIdOrDefault(6, _fieldId).Value)
            End Using
        End Sub

        <Fact>
        Public Sub ComputerTargetedTemplates_AreThoseWithTheComputerTarget()
            TestDatabase.Scalar("INSERT INTO probecollectiontemplates (TemplateName, targets) VALUES (@computers, 2), (@both, 3), (@devices, 1)",
                                New MySqlParameter("@computers", _name & " computers"), New MySqlParameter("@both", _name & " both"), New MySqlParameter("@devices", _name & " devices"))

            Using uow = New UnitOfWorkFactory("http://127.0.0.1/", "admin", "admin").CreateUnitOfWork()
                Dim names = uow.ProbeCollectionTemplates.GetComputerTargetedTemplates().Result.Select(Function(t) t.TemplateName).Where(Function(n) n.StartsWith(_name)).OrderBy(Function(n) n).ToArray()
                Assert.Equal({_name & " both", _name & " computers"}, names)
            End Using
        End Sub
    End Class
End Namespace

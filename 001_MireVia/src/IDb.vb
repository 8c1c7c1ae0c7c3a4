Imports EvvaLin.Interfaces

''' <summary>
''' The members of db that services, plugins and helpers call. Interfaces.IDb is the same contract
''' under the name the plugin implementations use.
''' </summary>
Public Interface IDb
    Sub Open()
    Function Execute(sql As String, Optional logErrors As Boolean = True) As Integer
    Function ExecuteNonQuery(sql As String, Optional logErrors As Boolean = True) As Integer
    Function ExecuteSQLL(sql As String, Optional logErrors As Boolean = True) As Integer
    Function CommandExecute(sql As String, parameterName As String, data As Byte(), Optional logErrors As Boolean = True) As Boolean
    Function ParameterizedNonQuery(query As IParameterizedQuery, Optional logErrors As Boolean = True) As Boolean
    Function ExecuteDataTable(sql As String, Optional logErrors As Boolean = True) As DataSet
    Function ExecuteDataSet(sql As String, Optional logErrors As Boolean = True) As DataSet
    Function GetValue(sql As String, Optional defaultValue As String = "", Optional logErrors As Boolean = True) As String
    Function ExecuteScalar(sql As String, Optional logErrors As Boolean = True) As Object
    Function GetValues(sql As String, Optional logErrors As Boolean = True) As ArrayList
    Function GetRowsTable(sql As String, Optional logErrors As Boolean = True) As Hashtable
End Interface

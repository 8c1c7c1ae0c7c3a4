' Entity for a location row that belongs to a client: address and contact text, router settings,
' several integer references and a navigation property to its Client. It uses only auto-properties
' and has no Table attribute, so the table name comes from the framework's naming convention.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports EvvaLin.Data.Models

Namespace Models
    Public Class Location
        ''' <summary>
        ''' LocationID is the primary key.
        ''' </summary>
        <Key()>
        Public Property LocationID As Integer

        Public Property ClientID As Integer

        Public Property Name As String

        Public Property Address As String

        Public Property City As String

        Public Property State As String

        Public Property Zip As String

        Public Property Phone As String

        Public Property Fax As String

        ''' <summary>
        ''' ContactID, PasswordID, GroupID and the other integer IDs are plain values without
        ''' navigation properties, so this class neither loads nor checks the records they refer to.
        ''' </summary>
        Public Property ContactID As Integer

        Public Property Comments As String

        Public Property Schedule As Integer

        Public Property Router As String

        Public Property RouterPort As Integer

        Public Property Last_Date As Date

        Public Property Last_User As String

        Public Property Data1 As Integer

        Public Property Data2 As Integer

        Public Property Country As String

        Public Property PasswordID As Integer

        Public Property GroupID As Integer

        Public Property ProbeID As Integer

        Public Property AlertMessage As String

        Public Property AlertAction As Integer

        Public Property TemplateID As Integer

        Public Property SCDrive As String

        Public Property SCUsername As String

        Public Property SCPassword As String

        Public Property SCRouterAddress As String

        Public Property SCExtra1 As String

        Public Property SCExtra2 As String

        Public Property MaintenanceID As Integer

        ''' <summary>
        ''' Non-nullable, so a location with no maintenance window applied still holds Date.MinValue
        ''' rather than NULL.
        ''' </summary>
        Public Property MaintWindowApplied As DateTime

        Public Property SNMPCommunity As String

        Public Property DestinationID As Integer

        ''' <summary>
        ''' ForeignKey names ClientID as the column behind this navigation. Overridable lets the
        ''' framework use a proxy that loads the Client on first access when lazy loading is on.
        ''' </summary>
        <ForeignKey("ClientID")>
        Public Overridable Property Client As Client
    End Class

End Namespace

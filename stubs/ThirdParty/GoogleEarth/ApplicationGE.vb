' Stand-in for Google Earth as the program drives it through CreateObject("GoogleEarth.ApplicationGE")
' (late bound): a plain stand-in for the host program. OpenKmlFile reads the KML file and lists its
' placemarks (name, description, coordinates) in a plain window; no map is drawn.
Imports System.Runtime.InteropServices

Namespace GoogleEarth

    <ComVisible(True), ProgId("GoogleEarth.ApplicationGE")>
    Public Class ApplicationGE

        Public ReadOnly Property IsInitialized As Integer
            Get
                Return 1
            End Get
        End Property

        Public Sub OpenKmlFile(fileName As String, suppressMessages As Integer)
            Dim document = XDocument.Load(fileName)
            Dim placemarks = document.Descendants().Where(Function(e) e.Name.LocalName = "Placemark").ToList()
            Dim form As New System.Windows.Forms.Form With {.Text = "Google Earth stand-in - " & System.IO.Path.GetFileName(fileName), .Width = 700, .Height = 450}
            Dim list As New System.Windows.Forms.ListView With {.Dock = System.Windows.Forms.DockStyle.Fill, .View = System.Windows.Forms.View.Details, .FullRowSelect = True}
            list.Columns.Add("Name", 200)
            list.Columns.Add("Coordinates", 200)
            list.Columns.Add("Description", 280)
            For Each placemark In placemarks
                Dim childText = Function(localName As String) If(placemark.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = localName)?.Value, String.Empty).Trim()
                list.Items.Add(New System.Windows.Forms.ListViewItem({childText("name"), childText("coordinates"), childText("description")}))
            Next
            form.Controls.Add(list)
            form.Show()
        End Sub
    End Class

End Namespace

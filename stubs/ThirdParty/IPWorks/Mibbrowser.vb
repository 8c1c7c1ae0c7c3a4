' Stand-in for the MIB browser of nsoftware IPWorks SNMP (nsoftware.IPWorksSSNMP.Mibbrowser): a
' small working replacement that reads SMI (SNMP MIB) module files, builds their object
' identifier tree and lists its nodes through the OnMibNode event; load failures are reported
' through OnError.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace nsoftware.IPWorksSSNMP

    Public Class MibbrowserMibNodeEventArgs
        Inherits EventArgs

        Public Property NodeOid As String = String.Empty
        Public Property NodeLabel As String = String.Empty
        ''' <summary>The base type of the node's SYNTAX (see Mibbrowser.SyntaxCode), 0 when it has none.</summary>
        Public Property NodeSyntax As Integer
        Public Property NodeSyntaxString As String = String.Empty
        ''' <summary>The macro that defines the node (see Mibbrowser.NodeTypes).</summary>
        Public Property NodeType As Integer
        Public Property NodeTypeString As String = String.Empty
        ''' <summary>0 unknown, 1 not-accessible, 2 read-only, 3 read-create, 4 read-write, 5 write-only, 6 accessible-for-notify.</summary>
        Public Property NodeAccess As Integer
        Public Property NodeIndex As String = String.Empty
        Public Property NodeModuleName As String = String.Empty
        Public Property NodeFileName As String = String.Empty
        Public Property NodeDescription As String = String.Empty
    End Class

    Public Class MibbrowserErrorEventArgs
        Inherits EventArgs

        Public Sub New(errorCode As Integer, description As String)
            Me.ErrorCode = errorCode
            Me.Description = description
        End Sub

        Public ReadOnly Property ErrorCode As Integer
        Public ReadOnly Property Description As String
    End Class

    Public Class Mibbrowser
        Implements IDisposable

        Public Event OnMibNode As EventHandler(Of MibbrowserMibNodeEventArgs)
        Public Event OnError As EventHandler(Of MibbrowserErrorEventArgs)

        ''' <summary>Node type codes, in the order of NodeTypes (code = index + 1).</summary>
        Public Shared ReadOnly NodeTypes As String() = {"OBJECT IDENTIFIER", "MODULE-IDENTITY", "OBJECT-TYPE", "OBJECT-IDENTITY",
            "NOTIFICATION-TYPE", "TRAP-TYPE", "OBJECT-GROUP", "NOTIFICATION-GROUP", "MODULE-COMPLIANCE", "AGENT-CAPABILITIES"}

        Private Shared ReadOnly AccessNames As String() = {"", "not-accessible", "read-only", "read-create", "read-write", "write-only", "accessible-for-notify"}

        Private Shared ReadOnly BaseSyntaxes As String() = {"INTEGER", "OCTET STRING", "OBJECT IDENTIFIER", "BITS", "IpAddress", "Counter32",
            "Gauge32", "TimeTicks", "Opaque", "Counter64", "Unsigned32", "Integer32", "Counter", "Gauge", "NetworkAddress", "SEQUENCE OF", "SEQUENCE"}

        Private Class Node
            Public Oid As String
            Public Args As MibbrowserMibNodeEventArgs
        End Class

        ' Nodes by OID, and the OID of each label (labels of all loaded modules share one space).
        Private ReadOnly _nodes As New Dictionary(Of String, Node)
        Private ReadOnly _oidByLabel As New Dictionary(Of String, String)(StringComparer.Ordinal)
        ' Assignments whose parent is not known yet: they are retried after each file.
        Private ReadOnly _pending As New List(Of Tuple(Of String, MibbrowserMibNodeEventArgs))

        Public Sub New()
            AddNode("0", "ccitt", 1, "", "")
            AddNode("1", "iso", 1, "", "")
            AddNode("2", "joint-iso-ccitt", 1, "", "")
            ' The Internet subtree of the SMI standard (RFC 1155, RFC 2578), so that modules that
            ' import these names from SNMPv2-SMI or RFC1155-SMI resolve without those files.
            For Each standardNode As String In {"1.3 org", "1.3.6 dod", "1.3.6.1 internet", "1.3.6.1.1 directory", "1.3.6.1.2 mgmt",
                                  "1.3.6.1.2.1 mib-2", "1.3.6.1.2.1.10 transmission", "1.3.6.1.3 experimental",
                                  "1.3.6.1.4 private", "1.3.6.1.4.1 enterprises", "1.3.6.1.5 security", "1.3.6.1.6 snmpV2",
                                  "1.3.6.1.6.1 snmpDomains", "1.3.6.1.6.2 snmpProxys", "1.3.6.1.6.3 snmpModules"}
                Dim parts = standardNode.Split(" "c)
                AddNode(parts(0), parts(1), 1, "SNMPv2-SMI", "")
            Next
        End Sub

        Public Shared Function SyntaxCode(syntax As String) As Integer
            ' The longest base name that begins the syntax wins ("Counter32" before "Counter").
            Dim best = 0
            For i = 0 To BaseSyntaxes.Length - 1
                If syntax.StartsWith(BaseSyntaxes(i), StringComparison.Ordinal) AndAlso (best = 0 OrElse BaseSyntaxes(i).Length > BaseSyntaxes(best - 1).Length) Then best = i + 1
            Next
            Return best
        End Function

        ''' <summary>Reads the modules of a MIB file into the tree.</summary>
        Public Sub LoadMib(fileName As String)
            Dim text As String
            Try
                text = File.ReadAllText(fileName)
            Catch ex As Exception
                RaiseEvent OnError(Me, New MibbrowserErrorEventArgs(1, ex.Message))
                Throw
            End Try

            ' Strings are taken out first, so that nothing inside them is read as MIB syntax.
            Dim strings As New List(Of String)
            text = Regex.Replace(text, """([^""]*)""", Function(m)
                                                          strings.Add(m.Groups(1).Value)
                                                          Return " ""#" & (strings.Count - 1) & " "
                                                      End Function)
            text = Regex.Replace(text, "--.*?(--|$)", " ", RegexOptions.Multiline)
            text = Regex.Replace(text, "\bMACRO\s*::=\s*BEGIN\b.*?\bEND\b", " ", RegexOptions.Singleline)
            text = Regex.Replace(text, "\b(IMPORTS|EXPORTS)\b[^;]*;", " ")
            ' Row types ("XEntry ::= SEQUENCE { a Integer32, b OBJECT IDENTIFIER }") name columns, not nodes.
            text = Regex.Replace(text, "\b[A-Z][\w-]*\s*::=\s*SEQUENCE\s*\{[^}]*\}", " ")

            Dim modules = Regex.Matches(text, "([A-Za-z][\w-]*)\s+(?:\{[^}]*\}\s*)?DEFINITIONS\s*(?:[\w\s]*?)::=\s*BEGIN\b(.*?)\bEND\b", RegexOptions.Singleline)
            If modules.Count = 0 Then
                Dim message = "No MIB module definition found in " & Path.GetFileName(fileName)
                RaiseEvent OnError(Me, New MibbrowserErrorEventArgs(2, message))
                Throw New InvalidDataException(message)
            End If

            For Each moduleMatch As Match In modules
                ReadModule(moduleMatch.Groups(1).Value, moduleMatch.Groups(2).Value, fileName, strings)
            Next
            ResolvePending()
        End Sub

        Private Sub ReadModule(moduleName As String, body As String, fileName As String, strings As List(Of String))
            Dim macros = "OBJECT IDENTIFIER|MODULE-IDENTITY|OBJECT-TYPE|OBJECT-IDENTITY|NOTIFICATION-TYPE|OBJECT-GROUP|NOTIFICATION-GROUP|MODULE-COMPLIANCE|AGENT-CAPABILITIES"
            Dim pattern = "(?<![\w-])([a-z][\w-]*)\s+(" & macros & ")(?![\w-])(.*?)::=\s*\{([^}]*)\}"
            For Each m As Match In Regex.Matches(body, pattern, RegexOptions.Singleline)
                Dim clauses = m.Groups(3).Value
                Dim args As New MibbrowserMibNodeEventArgs With {
                    .NodeLabel = m.Groups(1).Value,
                    .NodeTypeString = Regex.Replace(m.Groups(2).Value, "\s+", " "),
                    .NodeModuleName = moduleName,
                    .NodeFileName = fileName}
                args.NodeType = Array.IndexOf(NodeTypes, args.NodeTypeString) + 1

                Dim syntax = Regex.Match(clauses, "\bSYNTAX\s+(.*?)\s*(?=\b(?:UNITS|MAX-ACCESS|ACCESS|STATUS|WRITE-SYNTAX|DESCRIPTION)\b|$)", RegexOptions.Singleline)
                If syntax.Success Then
                    args.NodeSyntaxString = Regex.Replace(syntax.Groups(1).Value, "\s+", " ").Trim()
                    args.NodeSyntax = SyntaxCode(args.NodeSyntaxString)
                End If
                Dim access = Regex.Match(clauses, "\b(?:MAX-ACCESS|ACCESS)\s+([\w-]+)")
                If access.Success Then
                    Dim name = access.Groups(1).Value
                    If name = "read-write" OrElse name = "write-only" OrElse name = "read-only" OrElse name = "read-create" OrElse name = "not-accessible" OrElse name = "accessible-for-notify" Then
                        args.NodeAccess = Array.IndexOf(AccessNames, name)
                    End If
                End If
                Dim description = Regex.Match(clauses, "\bDESCRIPTION\s+""#(\d+)")
                If description.Success Then args.NodeDescription = strings(CInt(description.Groups(1).Value))
                Dim index = Regex.Match(clauses, "\b(?:INDEX|AUGMENTS)\s*\{([^}]*)\}")
                If index.Success Then args.NodeIndex = Regex.Replace(index.Groups(1).Value, "\s+", " ").Trim()

                _pending.Add(Tuple.Create(m.Groups(4).Value, args))
            Next
            ResolvePending()
        End Sub

        ''' <summary>Places every pending assignment whose parent label is known, until none more can be placed.</summary>
        Private Sub ResolvePending()
            Dim placed = True
            While placed AndAlso _pending.Count > 0
                placed = False
                For Each item In _pending.ToList()
                    Dim oid = ResolveValue(item.Item1)
                    If oid IsNot Nothing Then
                        Dim args = item.Item2
                        args.NodeOid = oid
                        _nodes(oid) = New Node With {.Oid = oid, .Args = args}
                        _oidByLabel(args.NodeLabel) = oid
                        _pending.Remove(item)
                        placed = True
                    End If
                Next
            End While
        End Sub

        ''' <summary>
        ''' The OID of a value such as "{ mib-2 1 }" or "{ iso(1) org(3) dod(6) 1 }"; Nothing while
        ''' its first label is unknown. Named components make their own nodes.
        ''' </summary>
        Private Function ResolveValue(value As String) As String
            Dim parts = Regex.Matches(value, "([A-Za-z][\w-]*)\s*\(\s*(\d+)\s*\)|([A-Za-z][\w-]*)|(\d+)")
            Dim oid As String = Nothing
            For i = 0 To parts.Count - 1
                Dim part = parts(i)
                If part.Groups(1).Success Then
                    oid = If(oid Is Nothing, part.Groups(2).Value, oid & "." & part.Groups(2).Value)
                    If Not _nodes.ContainsKey(oid) Then AddNode(oid, part.Groups(1).Value, 1, "", "")
                ElseIf part.Groups(3).Success Then
                    If i > 0 OrElse Not _oidByLabel.TryGetValue(part.Groups(3).Value, oid) Then Return Nothing
                Else
                    oid = If(oid Is Nothing, part.Groups(4).Value, oid & "." & part.Groups(4).Value)
                End If
            Next
            Return oid
        End Function

        Private Sub AddNode(oid As String, label As String, nodeType As Integer, moduleName As String, fileName As String)
            _nodes(oid) = New Node With {.Oid = oid, .Args = New MibbrowserMibNodeEventArgs With {
                .NodeOid = oid, .NodeLabel = label, .NodeType = nodeType, .NodeTypeString = NodeTypes(nodeType - 1),
                .NodeModuleName = moduleName, .NodeFileName = fileName}}
            If Not _oidByLabel.ContainsKey(label) Then _oidByLabel(label) = oid
        End Sub

        ''' <summary>
        ''' Raises OnMibNode for every node of the tree below "1" (iso), in OID order, the root
        ''' included. Assignments whose parent never became known are reported through OnError.
        ''' </summary>
        Public Sub ListSuccessors()
            For Each item In _pending
                RaiseEvent OnError(Me, New MibbrowserErrorEventArgs(3, "Unresolved parent for " & item.Item2.NodeLabel & " (" & item.Item2.NodeModuleName & ")"))
            Next
            Dim ordered = _nodes.Values.Where(Function(n) n.Oid = "1" OrElse n.Oid.StartsWith("1.", StringComparison.Ordinal)).ToList()
            ordered.Sort(Function(a, b) CompareOids(a.Oid, b.Oid))
            For Each n In ordered
                RaiseEvent OnMibNode(Me, n.Args)
            Next
        End Sub

        Private Shared Function CompareOids(a As String, b As String) As Integer
            Dim x = a.Split("."c)
            Dim y = b.Split("."c)
            For i = 0 To Math.Min(x.Length, y.Length) - 1
                Dim c = Long.Parse(x(i)).CompareTo(Long.Parse(y(i)))
                If c <> 0 Then Return c
            Next
            Return x.Length.CompareTo(y.Length)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _nodes.Clear()
            _oidByLabel.Clear()
            _pending.Clear()
        End Sub
    End Class

End Namespace

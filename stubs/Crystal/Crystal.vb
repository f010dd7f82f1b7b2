' Stand-in for Crystal Reports (CrystalDecisions.CrystalReports.Engine, .Shared, .Windows.Forms):
' only the members the program calls. It renders no .rpt layout and does not read the .rpt file;
' it keeps the report's file name, the logon, the text objects and the parameter values, and
' PrintToPrinter and the viewer write or show them as plain text. Nothing prints.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms

Namespace CrystalDecisions.Shared

    Public Class ConnectionInfo
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    Public Class TableLogOnInfos
        Inherits List(Of TableLogOnInfo)
    End Class

    Public Class ParameterDiscreteValue
        Public Property Value As Object
    End Class

    Public Class ParameterValues
        Inherits List(Of ParameterDiscreteValue)
    End Class

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Public ReadOnly Property FileName As String = ""
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property DataDefinition As New DataDefinition

        Public Sub Load(filename As String)
            _FileName = filename
        End Sub

        ' There is no data to read again.
        Public Sub Refresh()
        End Sub

        ' Nothing is held open: no engine, no temporary file.
        Public Sub Close()
        End Sub

        ' Appends the report as one block of text to the print log.
        Public Sub PrintToPrinter(nCopies As Integer, collated As Boolean, startPageN As Integer, endPageN As Integer)
            Dim logPath = Environment.GetEnvironmentVariable("CRYSTAL_PRINT_LOG")
            If String.IsNullOrEmpty(logPath) Then logPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "prints.log")
            File.AppendAllText(logPath, String.Join(Environment.NewLine, Lines()) & Environment.NewLine & Environment.NewLine)
        End Sub

        ' The report's file name, then name=value lines: logon (no password), text objects, parameters.
        Friend Function Lines() As List(Of String)
            Dim l As New List(Of String)
            l.Add(FileName.Substring(FileName.LastIndexOfAny({"\"c, "/"c}) + 1))
            For Each t In Database.Tables
                If t.Applied IsNot Nothing Then
                    l.Add("logon.database=" & t.Applied.ConnectionInfo.DatabaseName)
                    l.Add("logon.user=" & t.Applied.ConnectionInfo.UserID)
                End If
            Next
            For Each o In ReportDefinition.ReportObjects.List
                l.Add(o.Name & "=" & o.Text)
            Next
            For Each p In DataDefinition.ParameterFields.List
                Dim vals As New List(Of String)
                For Each v In p.CurrentValues
                    vals.Add(Convert.ToString(v.Value))
                Next
                l.Add(p.Name & "=" & String.Join(",", vals))
            Next
            Return l
        End Function
    End Class

    Public Class Database
        ' The .rpt is not read, so the report has one table standing for its data source.
        Public ReadOnly Property Tables As New Tables From {New Table}
    End Class

    Public Class Tables
        Inherits List(Of Table)
    End Class

    Public Class Table
        Public Property LogOnInfo As New CrystalDecisions.Shared.TableLogOnInfo
        Friend Applied As CrystalDecisions.Shared.TableLogOnInfo

        Public Sub ApplyLogOnInfo(info As CrystalDecisions.Shared.TableLogOnInfo)
            Applied = info
            LogOnInfo = info
        End Sub
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property ReportObjects As New ReportObjects
    End Class

    ' A text object is made the first time its name is asked for, and keeps its Text.
    Public Class ReportObjects
        Friend ReadOnly List As New List(Of TextObject)

        Default Public ReadOnly Property Item(name As String) As TextObject
            Get
                Dim o = List.Find(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If o Is Nothing Then
                    o = New TextObject With {.Name = name}
                    List.Add(o)
                End If
                Return o
            End Get
        End Property
    End Class

    Public Class TextObject
        Public Property Name As String = ""
        Public Property Text As String = ""
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New ParameterFieldDefinitions
    End Class

    Public Class ParameterFieldDefinitions
        Friend ReadOnly List As New List(Of ParameterFieldDefinition)

        Default Public ReadOnly Property Item(name As String) As ParameterFieldDefinition
            Get
                Dim p = List.Find(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If p Is Nothing Then
                    p = New ParameterFieldDefinition With {.Name = name}
                    List.Add(p)
                End If
                Return p
            End Get
        End Property
    End Class

    Public Class ParameterFieldDefinition
        Public Property Name As String = ""
        Public ReadOnly Property CurrentValues As New CrystalDecisions.Shared.ParameterValues

        Public Sub ApplyCurrentValues(values As CrystalDecisions.Shared.ParameterValues)
            CurrentValues.Clear()
            CurrentValues.AddRange(values)
        End Sub
    End Class

End Namespace

Namespace CrystalDecisions.ReportSource

    ' The plain text a report source shows in the viewer.
    Public NotInheritable Class ReportText
        Public Shared Function Describe(source As Object) As String
            Dim doc = TryCast(source, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            If doc Is Nothing Then Return ""
            Return String.Join(vbCrLf, doc.Lines())
        End Function
    End Class

End Namespace

Namespace CrystalDecisions.Windows.Forms

    ' Shows the report handed to ReportSource as read-only text.
    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly box As New TextBox With {.Multiline = True, .ReadOnly = True, .WordWrap = False,
            .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}
        Private source As Object

        Public Sub New()
            Controls.Add(box)
        End Sub

        Public Property ActiveViewIndex As Integer
        Public Property DisplayGroupTree As Boolean
        Public Property SelectionFormula As String = ""
        Public Property ViewTimeSelectionFormula As String = ""

        Public Property ReportSource As Object
            Get
                Return source
            End Get
            Set(value As Object)
                source = value
                box.Text = CrystalDecisions.ReportSource.ReportText.Describe(value)
            End Set
        End Property
    End Class

End Namespace

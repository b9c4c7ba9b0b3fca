' Stand-in for the outside report program that Report creates with CreateObject and drives by
' name (ShowWindow, SetItemValue, SetDataDbCommand, Open, Title, visible). It shows a plain
' window titled as told, with the layout file's name, the item values that were set and the rows
' that the data command's SQL returns from its connection. Compiled in on Mono only.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

<ProgId(Report.PROGID)>
Public Class ReportWriter

    Public ReadOnly Window As New ReportWindow

    Public Sub ShowWindow(mode As Integer)
        Window.WindowState = If(mode = 2, FormWindowState.Maximized, FormWindowState.Normal)
    End Sub

    Public Sub SetItemValue(name As String, value As Object)
        Window.Items(name) = CStr(value)
        Window.ShowItems()
    End Sub

    ''' <summary>Fills the report's data from the SQL run on its own connection.</summary>
    Public Sub SetDataDbCommand(dataName As String, connectionString As String, sql As String, commandType As Integer)
        Using cn As New OleDbConnection(connectionString)
            cn.Open()
            Dim rows As New DataTable(dataName)
            Call New OleDbDataAdapter(sql, cn).Fill(rows)
            Window.Grid.DataSource = rows
        End Using
    End Sub

    Public Sub Open(layoutFile As String)
        Window.LayoutFile = IO.Path.GetFileName(layoutFile.Replace("\", "/"))
        Window.ShowItems()
    End Sub

    Public Property Title As String
        Get
            Return Window.Text
        End Get
        Set(value As String)
            Window.Text = value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return Window.Visible
        End Get
        Set(value As Boolean)
            Window.Visible = value
        End Set
    End Property

End Class

''' <summary>The report window: the layout and item values above, the rows below.</summary>
Public Class ReportWindow
    Inherits Form

    Public LayoutFile As String = ""
    Public ReadOnly Items As New Dictionary(Of String, String)
    Public ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
    Private ReadOnly m_Text As New TextBox With {.Dock = DockStyle.Top, .Multiline = True, .ReadOnly = True, .Height = 120}

    Public Sub New()
        Size = New Size(900, 600)
        Controls.Add(Grid)
        Controls.Add(m_Text)
    End Sub

    Public Sub ShowItems()
        m_Text.Text = LayoutFile & Environment.NewLine & String.Join(Environment.NewLine, Items.Select(Function(i) i.Key & ": " & i.Value))
    End Sub
End Class

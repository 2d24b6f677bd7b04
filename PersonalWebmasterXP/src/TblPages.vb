' Reads and writes the Pages table of the same file.xml directly through the XmlDbClient SQL
' provider instead of through the in-memory dataset. Each method sets the connection string, opens
' the shared connection field, runs one command and closes again, so only one command runs at a
' time on the single connection and command fields. SaveRecord acts as an insert-or-update keyed
' on the page Name. Edits made here reach MyXmlClass's dataset only after its LoadXml runs, and
' its SaveXml overwrites the file with the dataset's contents.
Imports Wilson.XmlDbClient
Public Class TblPages
    Dim cn As New XmlDbConnection
    Dim cm As XmlDbCommand
    Public Function AddRow(ByVal Name As String, ByVal Caption As String, ByVal Status As String) As Boolean
        cn.ConnectionString = Application.StartupPath & "\Data\XML\file.xml"
        cm = cn.CreateCommand
        cn.Open()
        ' The values go as parameters: a name the user typed may hold an apostrophe.
        cm.CommandText = "INSERT INTO Pages ( Name , Caption , Status ) VALUES ( @Name, @Caption , @Status) "
        cm.Parameters.Add("@Name", Name)
        cm.Parameters.Add("@Caption", Caption)
        cm.Parameters.Add("@Status", Status)
        cm.Connection = cn
        cm.ExecuteNonQuery()
        cn.Close()
    End Function
    Public Function UpdateRow(ByVal Name As String, ByVal Caption As String, ByVal Status As String) As Boolean
        cn.ConnectionString = Application.StartupPath & "\Data\XML\file.xml"
        cm = cn.CreateCommand
        cn.Open()
        cm.CommandText = "Update Pages SET Caption = @Caption , Status = @Status Where Name = @Name "
        cm.Parameters.Add("@Caption", Caption)
        cm.Parameters.Add("@Status", Status)
        cm.Parameters.Add("@Name", Name)
        cm.ExecuteNonQuery()
        cn.Close()
    End Function
    ''' <summary>
    ''' Reader and connection are closed before calling AddRow or UpdateRow because both reset and
    ''' reopen the same shared connection. An existing row with this Name leads to an update,
    ''' otherwise a new row is inserted.
    ''' </summary>
    Public Function SaveRecord(ByVal Name As String, ByVal Caption As String, ByVal Status As String) As Boolean
        cn.ConnectionString = Application.StartupPath & "\Data\XML\file.xml"
        cm = cn.CreateCommand
        cn.Open()
        Dim Dr As XmlDbDataReader
        Dim LoadComp As Boolean = False
        cm.CommandText = "Select * From Pages Where Name = '" & Name & "'"
        Dr = cm.ExecuteReader
        If Dr.Read() Then
            LoadComp = True
        End If
        Dr.Close()
        cn.Close()
        If LoadComp = False Then
            AddRow(Name, Caption, Status)
        Else
            UpdateRow(Name, Caption, Status)
        End If
    End Function
    ''' <summary>
    ''' Name, Caption and Status are outputs passed by reference, and they are left untouched when
    ''' no page matches. Only the exact text "SELECTED" maps to Checked; every other status maps to
    ''' Unchecked. If several rows match, the last one supplies the values.
    ''' </summary>
    Public Function SelectRow(ByRef Name As String, ByRef Caption As String, ByRef Status As CheckState) As Boolean
        cn.ConnectionString = Application.StartupPath & "\Data\XML\file.xml"
        cm = cn.CreateCommand
        cn.Open()
        cm.CommandText = "Select * From Pages where Name = '" & Name & "' "
        cm.Connection = cn
        Dim Dr As XmlDbDataReader = cm.ExecuteReader
        Dim Dn As Boolean = False
        While Dr.Read
            If Name = Dr.Item("Name") Then
                Caption = Dr.Item("Caption")
                Dim St As String = Dr.Item("Status")
                If St = "SELECTED" Then
                    Status = CheckState.Checked
                Else
                    Status = CheckState.Unchecked
                End If
                Dn = True
            End If
        End While
        Dr.Close()
        cn.Close()
        Return Dn
    End Function
    ''' <summary>
    ''' A Where of "None" means no filter; otherwise the clause text is inserted as given, e.g.
    ''' ("Pages", "Caption", "Name = 'Home'") runs "Select Caption From Pages Where Name = 'Home'".
    ''' The value from the last row read is returned, Nothing when no row matches, and errors show a
    ''' message box.
    ''' </summary>
    Public Function SelectString(ByRef TblName As String, ByRef ColName As String, ByRef Where As String) As String
        Try
            cn.ConnectionString = Application.StartupPath & "\Data\XML\file.xml"
            cm = cn.CreateCommand
            cn.Open()
            If Where = "None" Then
                cm.CommandText = "Select " & ColName & " From " & TblName

            Else
                cm.CommandText = "Select " & ColName & " From " & TblName & " Where " & Where
            End If
            cm.Connection = cn
            Dim Dr As XmlDbDataReader = cm.ExecuteReader
            Dim ReturnValue As String
            While Dr.Read
                ReturnValue = Dr.Item(ColName)
            End While
            Dr.Close()
            cn.Close()
            Return ReturnValue
        Catch Excep As Exception
            MsgBox(Excep.Message)
        End Try
    End Function
    ''' <summary>
    ''' ColUpdateText is raw "Column = value" text; with Where "None" the update applies to every
    ''' row of the table.
    ''' </summary>
    Public Function UpdateString(ByRef TblName As String, ByRef ColUpdateText As String, ByRef Where As String) As Boolean
        cn.ConnectionString = Application.StartupPath & "\Data\XML\file.xml"
        cm = cn.CreateCommand
        cn.Open()
        If Where = "None" Then
            cm.CommandText = "Update " & TblName & " SET " & ColUpdateText
        Else
            cm.CommandText = "Update " & TblName & " SET " & ColUpdateText & " Where " & Where
        End If
        cm.ExecuteNonQuery()
        cn.Close()
    End Function
    ''' <summary>
    ''' Requires that an earlier call created the command, otherwise cm is Nothing when disposed.
    ''' </summary>
    Public Function CloseCon()
        cn.Close()
        cm.Dispose()
    End Function
    Public Function ConnectXMLDB()
    End Function
    ''' <summary>
    ''' Reads from MemberImages.xml, using ImageFor as the table name. Only cells (0,0) for width
    ''' and (0,1) for height are filled, from the last row read; the other cells, and all cells when
    ''' no row is found, stay 0.
    ''' </summary>
    Public Function GetMemImagesWidthHeight(ByRef ImageFor As String) As Array
        Try
            cn.ConnectionString = Application.StartupPath & "\Data\XML\MemberImages.xml"
            cm = cn.CreateCommand
            cn.Open()
            cm.CommandText = "Select Width, Height From " & ImageFor
            cm.Connection = cn
            Dim Dr As XmlDbDataReader = cm.ExecuteReader
            Dim Value(1, 1) As Integer
            While Dr.Read
                Value(0, 0) = Dr.Item("Width")
                Value(0, 1) = Dr.Item("Height")
            End While
            Dr.Close()
            cn.Close()
            Return Value
        Catch Excep As Exception
            MsgBox(Excep.Message)
        End Try
    End Function
End Class

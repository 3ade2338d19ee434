' Replacement for the FileListBox of the VB6 compatibility library (Microsoft.VisualBasic.Compatibility),
' which these machines do not have: a ListBox of the files in Path that match Pattern.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Class FileListBox
        Inherits ListBox

        Private folder As String = ""
        Private patterns As String = "*.*"
        Private reading As Boolean

        ''' <summary>
        ''' The folder whose files are listed; setting it reads the folder.
        ''' </summary>
        Public Property Path() As String
            Get
                Return folder
            End Get
            Set(ByVal value As String)
                folder = value
                Refresh()
            End Set
        End Property

        ''' <summary>
        ''' The file patterns to list, several separated by ";", e.g. "*.bmp;*.jpg".
        ''' </summary>
        Public Property Pattern() As String
            Get
                Return patterns
            End Get
            Set(ByVal value As String)
                patterns = value
                Refresh()
            End Set
        End Property

        ''' <summary>
        ''' The name, without its folder, of the selected file; "" when none is selected.
        ''' </summary>
        Public ReadOnly Property FileName() As String
            Get
                If SelectedItem Is Nothing Then Return ""
                Return SelectedItem.ToString()
            End Get
        End Property

        ''' <summary>
        ''' Reads the folder again, keeping the selected name where the file is still there. As in
        ''' VB6, re-reading raises no SelectedIndexChanged: only a new selection does.
        ''' </summary>
        Public Overrides Sub Refresh()
            Dim selected As Object = SelectedItem
            Dim names As New List(Of String)
            If folder <> "" AndAlso Directory.Exists(folder) Then
                For Each p As String In patterns.Split(";"c)
                    For Each f As String In Directory.GetFiles(folder, p.Trim())
                        Dim name As String = System.IO.Path.GetFileName(f)
                        If Not names.Contains(name) Then names.Add(name)
                    Next
                Next
            End If
            names.Sort(StringComparer.OrdinalIgnoreCase)
            BeginUpdate()
            reading = True
            Items.Clear()
            Items.AddRange(names.ToArray())
            If selected IsNot Nothing AndAlso Items.Contains(selected) Then SelectedItem = selected
            reading = False
            EndUpdate()
            MyBase.Refresh()
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            If Not reading Then MyBase.OnSelectedIndexChanged(e)
        End Sub
    End Class
End Namespace

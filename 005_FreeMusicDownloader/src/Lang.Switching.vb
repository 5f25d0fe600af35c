Imports System.Reflection
Imports System.Xml

Public Delegate Sub onLangugeChagnedEventHandler()

''' <summary>
''' One language file found by Lang.InitLanguage.
''' </summary>
Public Class LanguageInfo
    Public Property DisplayName As String = ""
    Public Property FileSafeName As String = ""
    Public Property FileFullName As String = ""
    Public Property ImageFullName As String = ""
    Public Property Culture As String = ""
    Public Property Image As Image = Nothing
End Class

Partial Class Lang

    ''' <summary>
    ''' Lang's own English texts, kept before the first language file is applied.
    ''' </summary>
    Private Shared defaults As Dictionary(Of String, String) = Nothing

    Private Shared Function Texts() As PropertyInfo()
        Dim found As PropertyInfo() = New PropertyInfo() {}
        For Each p As PropertyInfo In GetType(Lang).GetProperties(BindingFlags.Public Or BindingFlags.Static)
            If p.PropertyType Is GetType(String) Then
                ReDim Preserve found(found.Length)
                found(found.Length - 1) = p
            End If
        Next
        Return found
    End Function

    ''' <summary>
    ''' Applies a language file: each element under its root sets the text of the same name, a text
    ''' it doesn't hold goes back to Lang's default. Config.AppLanguage follows, and
    ''' onLangugeChagned is raised.
    ''' </summary>
    Public Shared Sub SetLanguage(ByVal info As LanguageInfo)
        If defaults Is Nothing Then
            Dim found As New Dictionary(Of String, String)
            For Each p As PropertyInfo In Texts()
                found.Add(p.Name, CStr(p.GetValue(Nothing)))
            Next
            defaults = found
        End If
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(info.FileFullName)
        Dim given As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each node As XmlNode In doc.SelectSingleNode("/Zenvitor").ChildNodes
            If node.NodeType = XmlNodeType.Element Then given(node.Name) = node.InnerText
        Next
        For Each p As PropertyInfo In Texts()
            Dim text As String = Nothing
            If Not given.TryGetValue(p.Name, text) Then text = defaults(p.Name)
            p.SetValue(Nothing, text)
        Next
        Config.AppLanguage = info.FileSafeName
        RaiseEvent onLangugeChagned()
    End Sub

    ''' <summary>
    ''' Places controls after a language change, when their translated texts have changed their
    ''' widths. A Nothing ends each list.
    ''' </summary>
    Public Class Layout
        Private Const Gap As Integer = 5

        Private Shared Function Present(ByVal controls As Control()) As Control()
            Dim found As Control() = New Control() {}
            For Each c As Control In controls
                If c Is Nothing Then Exit For
                ReDim Preserve found(found.Length)
                found(found.Length - 1) = c
            Next
            Return found
        End Function

        ''' <summary>
        ''' Puts each control just right of the one before it.
        ''' </summary>
        Public Shared Sub Align2Previous(ByVal c1 As Control, ByVal c2 As Control, ByVal c3 As Control, ByVal c4 As Control, ByVal c5 As Control, ByVal c6 As Control, ByVal c7 As Control)
            Chain(Present({c1, c2, c3, c4, c5, c6, c7}), False)
        End Sub

        ''' <summary>
        ''' Like Align2Previous, and centres each control on the height of the label before it.
        ''' </summary>
        Public Shared Sub Align2Label4Textbox(ByVal label As Control, ByVal c1 As Control, ByVal c2 As Control, ByVal c3 As Control, ByVal c4 As Control, ByVal c5 As Control, ByVal c6 As Control)
            Chain(Present({label, c1, c2, c3, c4, c5, c6}), True)
        End Sub

        Private Shared Sub Chain(ByVal controls As Control(), ByVal centre As Boolean)
            For i As Integer = 1 To controls.Length - 1
                Dim before As Control = controls(i - 1)
                controls(i).Left = before.Right + Gap
                If centre Then controls(i).Top = before.Top + (before.Height - controls(i).Height) \ 2
            Next
        End Sub

        ''' <summary>
        ''' Stacks the controls leftwards from the form's right edge, keeping the first one's margin.
        ''' </summary>
        Public Shared Sub Align2RightWindow(ByVal form As Form, ByVal c1 As Control, ByVal c2 As Control, ByVal c3 As Control, ByVal c4 As Control, ByVal c5 As Control)
            Dim controls As Control() = Present({c1, c2, c3, c4, c5})
            If controls.Length = 0 Then Return
            Dim margin As Integer = Math.Max(Gap, form.ClientSize.Width - controls(0).Right)
            Stack(controls, form.ClientSize.Width - margin)
        End Sub

        ''' <summary>
        ''' Stacks the controls leftwards from the right edge of reference: its inside when they sit
        ''' in it, its outline when they sit beside it.
        ''' </summary>
        Public Shared Sub Align2Right(ByVal reference As Control, ByVal c1 As Control, ByVal c2 As Control, ByVal c3 As Control, ByVal c4 As Control, ByVal c5 As Control)
            Dim controls As Control() = Present({c1, c2, c3, c4, c5})
            If controls.Length = 0 Then Return
            Stack(controls, If(controls(0).Parent Is reference, reference.ClientSize.Width - Gap, reference.Right))
        End Sub

        Private Shared Sub Stack(ByVal controls As Control(), ByVal right As Integer)
            For Each c As Control In controls
                c.Left = right - c.Width
                right = c.Left - Gap
            Next
        End Sub
    End Class
End Class

Namespace ASP

    ''' <summary>
    ''' The master page ~/IP/IPHome.master: the Masterhead content goes into the head, the
    ''' DoctorContentPlaceHolder content into the server form.
    ''' </summary>
    Public Class ip_iphome_master
        Inherits MasterPage

        ''' <summary>
        ''' Records the master's app-relative path, which the page framework uses to identify this
        ''' master and to resolve relative references made from it.
        ''' </summary>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/IP/IPHome.master"
        End Sub

        ''' <summary>
        ''' Creates an empty placeholder with the given ID and fills it from the content page's
        ''' template of the same ID; when the content page supplies none, the placeholder stays
        ''' empty and its region renders nothing.
        ''' </summary>
        Private Function __BuildControlPlaceHolder(ByVal id As String) As ContentPlaceHolder
            Dim ctrl As New ContentPlaceHolder()
            ctrl.ID = id
            Dim template As ITemplate = Me.ContentTemplates(id)
            If template IsNot Nothing Then
                template.InstantiateIn(ctrl)
            End If
            Return ctrl
        End Function

        ''' <summary>
        ''' Each AddParsedSubObject call appends a child in render order, so the sequence below is
        ''' exactly the emitted markup: doctype and open head, Masterhead, close head and open body,
        ''' the form, then close body and html.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The server form holds DoctorContentPlaceHolder so that postback controls from the
            ' content page sit inside a server form.
            Dim form As New HtmlForm()
            form.ID = "form1"
            form.Controls.Add(__BuildControlPlaceHolder("DoctorContentPlaceHolder"))
            Dim parser As IParserAccessor = Me
            parser.AddParsedSubObject(New LiteralControl("<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf & "<head>" & vbCrLf))
            parser.AddParsedSubObject(__BuildControlPlaceHolder("Masterhead"))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</head>" & vbCrLf & "<body>" & vbCrLf))
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

    End Class

End Namespace

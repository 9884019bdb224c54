' Sets up the page served at ~/IP/DashboardIP.aspx on top of the IP_DashboardIP code-behind and
' requires session state. The first instance constructed loads a string resource and a file
' dependency list into shared fields, which every later instance reuses. FrameworkInitialize then
' points the page at that resource and builds the control tree, which picks the master page and
' fills two of its placeholders. It also attaches the dependencies and turns on request input
' validation.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP

    Public Class ip_dashboardip_aspx
        Inherits Global.IP_DashboardIP
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared, so the setup in the constructor runs once for the type rather than once per
        ''' request.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/IP/DashboardIP.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Eight entries, indices 0 to 7, covering the page, its master, the two user
                ' controls and their code files.
                Dim dependencies As String() = New String(7) {}
                dependencies(0) = "~/IP/DashboardIP.aspx"
                dependencies(1) = "~/IP/IPHome.master"
                dependencies(2) = "~/IP/IPHome.master.vb"
                dependencies(3) = "~/UIComponents/Alerts.ascx"
                dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
                dependencies(5) = "~/UIComponents/ToolBar.ascx"
                dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
                dependencies(7) = "~/IP/DashboardIP.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' False means handlers are not wired up by method name, so the code-behind attaches
        ''' Page_Load with Handles Me.Load.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The whole Masterhead content is one literal read from the shared string resource,
            ' not built control by control.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1626, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControldashbord() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            ' Fills the WithEvents field declared in the base class, so code-behind code reaches
            ' this div.
            Me.dashbord = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "dashbord"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(__BuildControldashbord())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As ip_dashboardip_aspx)
            __ctrl.Title = ""
            __ctrl.MasterPageFile = "~/IP/IPHome.master"
            Me.InitializeCulture()
            ' Placeholder names must match the ContentPlaceHolder IDs in IPHome.master, or the
            ' content has nowhere to go.
            Me.AddContentTemplate("Masterhead", New CompiledTemplateBuilder(AddressOf __BuildControlContent1))
            Me.AddContentTemplate("DoctorContentPlaceHolder", New CompiledTemplateBuilder(AddressOf __BuildControlContent2))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Set before the tree is built, because resource-based literals read their text from
            ' this pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Makes later reads of request collections check for potentially dangerous input.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1071064968
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace

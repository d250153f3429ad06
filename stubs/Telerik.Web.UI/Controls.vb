' Stand-in for the commercial Telerik.Web.UI library, which no package registry serves: only the
' members that the setup pages call. RadScriptManager is ASP.NET's own ScriptManager, RadAjaxPanel
' renders as a plain Panel, and the AJAX settings are parsed but not acted on, so every postback
' is a whole-page postback.
Namespace Telerik.Web.UI

    ''' <summary>A plain container, so that code blocks in the page's head render inside it.</summary>
    Public Class RadCodeBlock
        Inherits Control
    End Class

    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    <ParseChildren(True)>
    Public Class RadAjaxManager
        Inherits Control

        Public Property AsyncPostBackTimeout As Integer

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property AjaxSettings As New List(Of AjaxSetting)

    End Class

    <ParseChildren(True)>
    Public Class AjaxSetting

        Public Property AjaxControlID As String

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property UpdatedControls As New List(Of AjaxUpdatedControl)

    End Class

    Public Class AjaxUpdatedControl

        Public Property ControlID As String

    End Class

    Public Class RadAjaxPanel
        Inherits Panel
    End Class

End Namespace

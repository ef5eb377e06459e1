' Stand-in for the commercial Telerik.Web.UI control suite, which no package registry serves.
' It holds only the types and members that the upgrade page uses: the script and AJAX managers,
' the code block, and a tab strip with a multipage. Postbacks stay plain full postbacks.
Imports System.Collections.Generic
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Telerik.Web.UI

    ''' <summary>A ScriptManager under the suite's name.</summary>
    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    ''' <summary>Renders its children, and the code expressions that its render method writes.</summary>
    Public Class RadCodeBlock
        Inherits Control
    End Class

    Public Class AjaxUpdatedControl
        Public Property ControlID As String
    End Class

    Public Class AjaxUpdatedControlsCollection
        Inherits List(Of AjaxUpdatedControl)
    End Class

    Public Class AjaxSetting
        Public Property AjaxControlID As String
        Public ReadOnly Property UpdatedControls As New AjaxUpdatedControlsCollection
    End Class

    Public Class AjaxSettingsCollection
        Inherits List(Of AjaxSetting)
    End Class

    Public Class AjaxClientEvents
    End Class

    ''' <summary>Renders no markup of its own. Alert shows its message in a client-side alert.</summary>
    Public Class RadAjaxManager
        Inherits WebControl

        Public ReadOnly Property AjaxSettings As New AjaxSettingsCollection
        Public ReadOnly Property ClientEvents As New AjaxClientEvents

        ''' <summary>The message goes into a JavaScript string as given, so its \n pairs become line breaks.</summary>
        Public Sub Alert(ByVal message As String)
            ScriptManager.RegisterStartupScript(Page, GetType(RadAjaxManager), ClientID & "_alert", "alert(""" & message.Replace("""", "\""") & """);", True)
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        End Sub
    End Class

    Public Enum TabStripOrientation
        HorizontalTop
    End Enum

    Public Class RadTab
        Inherits Control
        Public Property Text As String
    End Class

    Public Class RadTabCollection
        Inherits List(Of RadTab)
    End Class

    ''' <summary>Shows the text of its tabs.</summary>
    Public Class RadTabStrip
        Inherits WebControl

        Public Property Orientation As TabStripOrientation
        Public Property SelectedIndex As Integer
        Public Property MultiPageID As String
        Public Property Skin As String
        Public Property CausesValidation As Boolean
        Public ReadOnly Property Tabs As New RadTabCollection

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            For Each tab As RadTab In Tabs
                writer.RenderBeginTag(HtmlTextWriterTag.Span)
                writer.WriteEncodedText(tab.Text)
                writer.RenderEndTag()
            Next
        End Sub
    End Class

    ''' <summary>Renders its page views.</summary>
    Public Class RadMultiPage
        Inherits WebControl

        Public Property SelectedIndex As Integer

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub
    End Class

    ''' <summary>Renders its children.</summary>
    Public Class RadPageView
        Inherits WebControl

        Public Property Selected As Boolean

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub
    End Class

End Namespace

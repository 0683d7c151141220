' Stand-in for the AjaxControlToolkit package (not served by any registry here): only the
' members the site's pages and markup use. TabContainer shows every TabPanel under its header;
' ValidatorCalloutExtender renders nothing, its validator shows its own text.
Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace AjaxControlToolkit

    <ParseChildren(True, "Tabs"), PersistChildren(False)>
    Public Class TabContainer
        Inherits WebControl
        Implements INamingContainer

        Private ReadOnly _tabs As New List(Of TabPanel)

        <PersistenceMode(PersistenceMode.InnerDefaultProperty)>
        Public ReadOnly Property Tabs() As List(Of TabPanel)
            Get
                Return _tabs
            End Get
        End Property

        ''' <summary>
        ''' In this stub the index is only kept in view state and does not change the output. In the
        ''' AjaxControlToolkit it selects which panel is visible.
        ''' </summary>
        Public Property ActiveTabIndex() As Integer
            Get
                Return If(ViewState("ActiveTabIndex"), 0)
            End Get
            Set(ByVal value As Integer)
                ViewState("ActiveTabIndex") = value
            End Set
        End Property

        Protected Overrides ReadOnly Property TagKey() As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Div
            End Get
        End Property

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            For Each tab As TabPanel In _tabs
                Controls.Add(tab)
            Next
            MyBase.OnInit(e)
        End Sub
    End Class

    <ParseChildren(True), PersistChildren(False)>
    Public Class TabPanel
        Inherits WebControl
        Implements INamingContainer

        Public Property HeaderText() As String

        <PersistenceMode(PersistenceMode.InnerProperty), TemplateInstance(TemplateInstance.Single), Browsable(False)>
        Public Property ContentTemplate() As ITemplate

        Protected Overrides ReadOnly Property TagKey() As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Div
            End Get
        End Property

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            If ContentTemplate IsNot Nothing Then ContentTemplate.InstantiateIn(Me)
            MyBase.OnInit(e)
        End Sub

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            writer.Write("<h3 class=""tabheader"">" & System.Web.HttpUtility.HtmlEncode(HeaderText) & "</h3>")
            MyBase.RenderContents(writer)
        End Sub
    End Class

    Public Class ValidatorCalloutExtender
        Inherits Control

        Public Property TargetControlID() As String

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        End Sub
    End Class

End Namespace

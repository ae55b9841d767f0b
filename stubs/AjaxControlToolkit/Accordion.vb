' Stand-in for the AjaxControlToolkit Accordion and AccordionPane controls (no NuGet package of the
' toolkit is served here). Only what the site's markup and code use: panes with Header and Content
' templates, SelectedIndex opening one pane and closing the others, a click on a header opening it.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Web.UI

Namespace AjaxControlToolkit

    <ParseChildren(True), PersistChildren(False)>
    Public Class Accordion
        Inherits Control

        Private ReadOnly _panes As AccordionPaneCollection

        Public Sub New()
            _panes = New AccordionPaneCollection(Me)
        End Sub

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property Panes As AccordionPaneCollection
            Get
                Return _panes
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Dim o As Object = ViewState("SelectedIndex")
                Return If(o Is Nothing, 0, CInt(o))
            End Get
            Set(value As Integer)
                ViewState("SelectedIndex") = value
            End Set
        End Property

        Protected Overrides Sub Render(writer As HtmlTextWriter)
            writer.Write("<div id=""" & ClientID & """ class=""accordion"">")
            For i As Integer = 0 To _panes.Count - 1
                ' A header click only shows and hides panes in the browser, so SelectedIndex is
                ' not changed by it on postback, unlike the toolkit's Accordion, which keeps the
                ' opened pane in client state.
                _panes(i).RenderPane(writer, i = SelectedIndex,
                    "var a=document.getElementById('" & ClientID & "').children;for(var i=0;i<a.length;i++){a[i].lastChild.style.display='none';}this.nextSibling.style.display='block';")
            Next
            writer.Write("</div>")
        End Sub
    End Class

    Public Class AccordionPaneCollection
        Inherits Collection(Of AccordionPane)

        Private ReadOnly _owner As Accordion

        Friend Sub New(owner As Accordion)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As AccordionPane)
            MyBase.InsertItem(index, item)
            _owner.Controls.Add(item)
        End Sub
    End Class

    <ParseChildren(True), PersistChildren(False)>
    Public Class AccordionPane
        Inherits Control

        Private ReadOnly headerHolder As New Control()
        Private ReadOnly contentHolder As New Control()

        <PersistenceMode(PersistenceMode.InnerProperty), TemplateInstance(TemplateInstance.Single), Browsable(False)>
        Public Property Header As ITemplate

        <PersistenceMode(PersistenceMode.InnerProperty), TemplateInstance(TemplateInstance.Single), Browsable(False)>
        Public Property Content As ITemplate

        Protected Overrides Sub OnInit(e As EventArgs)
            MyBase.OnInit(e)
            EnsureChildControls()
        End Sub

        Protected Overrides Sub CreateChildControls()
            Controls.Clear()
            If Header IsNot Nothing Then Header.InstantiateIn(headerHolder)
            If Content IsNot Nothing Then Content.InstantiateIn(contentHolder)
            Controls.Add(headerHolder)
            Controls.Add(contentHolder)
        End Sub

        Friend Sub RenderPane(writer As HtmlTextWriter, open As Boolean, onClick As String)
            writer.Write("<div id=""" & ClientID & """><div class=""accordionHeader"" style=""cursor:pointer"" onclick=""" & onClick & """>")
            headerHolder.RenderControl(writer)
            writer.Write("</div><div class=""accordionContent"" style=""display:" & If(open, "block", "none") & """>")
            contentHolder.RenderControl(writer)
            writer.Write("</div></div>")
        End Sub

        ''' <summary>
        ''' Empty here, so a pane shows only through Accordion's RenderPane, whereas the toolkit's
        ''' pane renders its own header and content.
        ''' </summary>
        Protected Overrides Sub Render(writer As HtmlTextWriter)
        End Sub
    End Class
End Namespace

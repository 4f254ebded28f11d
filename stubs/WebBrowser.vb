' Stand-in for the Windows Forms WebBrowser, HtmlDocument and HtmlElement, which Mono can't
' give a document (it has no browser engine). Only what Subs calls: a page written into the
' document, its text as a browser shows it, and its elements' attributes.
Imports System.Text.RegularExpressions

Public Class WebBrowser
	Inherits ComponentModel.Component
	Public Property ScriptErrorsSuppressed As Boolean
	Public ReadOnly Property Document As HtmlDocument

	' Only about:blank is loaded here: it gives an empty document.
	Public Sub Navigate(url As String)
		_Document = New HtmlDocument
	End Sub
End Class

Public Class HtmlDocument
	Private ReadOnly page As New Text.StringBuilder

	Public Sub Write(text As String)
		page.Append(text)
	End Sub

	Public ReadOnly Property Body As HtmlElement
		Get
			Return New HtmlElement(page.ToString(), "")
		End Get
	End Property

	Public Function GetElementById(id As String) As HtmlElement
		Dim html = page.ToString()
		For Each tag As Match In Regex.Matches(html, "<(\w+)([^>]*)>")
			Dim element As New HtmlElement("", tag.Groups(2).Value)
			If element.GetAttribute("id") = id Then
				Dim resto = html.Substring(tag.Index + tag.Length)
				Dim close = Regex.Match(resto, "</" & tag.Groups(1).Value & "\s*>", RegexOptions.IgnoreCase)
				Return New HtmlElement(If(close.Success, resto.Substring(0, close.Index), ""), tag.Groups(2).Value)
			End If
		Next
		Return Nothing
	End Function
End Class

Public Class HtmlElement
	Private ReadOnly html, attributes As String

	Friend Sub New(html As String, attributes As String)
		Me.html = html
		Me.attributes = attributes
	End Sub

	' Tags removed, every run of white space shown as one space.
	Public ReadOnly Property InnerText As String
		Get
			Return Regex.Replace(Net.WebUtility.HtmlDecode(Regex.Replace(html, "<[^>]*>", "")), "\s+", " ").Trim()
		End Get
	End Property

	Public Function GetAttribute(name As String) As String
		Dim found = Regex.Match(attributes, "(?:^|\s)" & Regex.Escape(name) & "\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s""'>]+))", RegexOptions.IgnoreCase)
		Return Net.WebUtility.HtmlDecode(found.Groups(1).Value & found.Groups(2).Value & found.Groups(3).Value)
	End Function
End Class

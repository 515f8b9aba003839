' A panel that serves as one tab page of a TabStrip, holding its selection state, inline button
' settings and a few plain data values. It finds its TabStrip either as its direct parent control
' or through its owning TabStripItemCollection. Selecting an item can clear the other items in
' that collection and repaint the strip, and Clone builds a new item from this one's selection,
' tag, text and back color.
Option Strict On
Option Explicit On

#Region "Imports"

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing

#End Region

Namespace TabStrip

#Region "TabStripItem"

<ToolboxItem(False)> _
Public Class TabStripItem
	Inherits Panel
	Implements ICloneable, IDisposable

    'Fields
	Private _owner As TabStripItemCollection
	Private _inlineButtonSize As Size
	Private _inlineButtonLocation As TabStripItemInlineButtonLocation
	Private _selected As Boolean
    Private _tag As Object
    ''' <summary>
    ''' Starts at -1, and nothing in this class assigns it afterwards.
    ''' </summary>
    Private _index As Integer = -1
    Private _RADIOSTATION As String
    Private _ROW As String
    Private _ENABLED As Boolean

	Public Sub New()
	End Sub 'New

#Region "Properties"

    Public Property Enabled As Boolean
        Get
            Return _ENABLED
        End Get
        Set(ByVal value As Boolean)
            _ENABLED = value
        End Set
    End Property

    Public Property Index As Integer
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    Public Property RADIOSTATION As String
        Get
            Return _RADIOSTATION
        End Get
        Set(ByVal value As String)
            _RADIOSTATION = value
        End Set
    End Property

    Public Overloads Property Row As String
        Get
            Return _ROW
        End Get
        Set(ByVal value As String)
            _ROW = value
        End Set
    End Property

	Public ReadOnly Property Highlighted() As Boolean
		Get
			' Always False, whatever the item's state.
			Return False
		End Get
	End Property 'Highlighted

	Public Property InLineButtonLocation() As TabStripItemInlineButtonLocation
		Get
			Return _inlineButtonLocation
		End Get
		Set(ByVal Value As TabStripItemInlineButtonLocation)
			' The TabStrip designer refresh fires only when the value really changes and this item
			' sits directly inside a TabStrip.
			If Not Value = _inlineButtonLocation Then
				_inlineButtonLocation = Value

				If TypeOf Parent Is TabStrip Then
					CType(Parent, TabStrip).OnDesignerRefresh()
				End If
			End If
		End Set
	End Property 'InLineButtonLocation

	Public Property InlineButtonSize() As Size
		Get
			Return _inlineButtonSize
		End Get
		Set(ByVal Value As Size)
			If Not Value = _inlineButtonSize Then
				_inlineButtonSize = Value
			End If
		End Set
	End Property 'InlineButtonSize

	Public Property Owner() As TabStripItemCollection
		Get
			Return _owner
		End Get
		Set(ByVal Value As TabStripItemCollection)
			_owner = Value
		End Set
	End Property 'Owner

	Public Property ParentTabStrip() As TabStrip
		Get
			' The direct parent control wins; otherwise the owner collection's strip is used, and
			' with neither the result is Nothing.
			If TypeOf Parent Is TabStrip Then
				Return CType(Parent, TabStrip)
			ElseIf Not _owner Is Nothing Then
				Return _owner.ParentTabStrip
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As TabStrip)
			' Setting only adds this item to the strip's Items; Nothing is ignored, so the getter
			' may still report an earlier strip.
			If Not Value Is Nothing Then
				Value.Items.Add(Me)
			End If
		End Set
	End Property 'ParentTabStrip

	Public Property Selected() As Boolean
		Get
			Return _selected
		End Get
		Set(ByVal Value As Boolean)
			If Not Value = _selected Then
				_selected = Value

				' Siblings are cleared only on a change to True while parented by a TabStrip with
				' Animate on, and _owner must then be set. Each sibling's setter receives False,
				' so it never repeats this loop.
				If TypeOf Me.Parent Is TabStrip AndAlso CType(Parent, TabStrip).Animate AndAlso Value Then
					For Each tsi As TabStripItem In _owner
						If Not tsi Is Me Then
							tsi.Selected = False
						End If
					Next

					Parent.Refresh()
				End If
			End If
		End Set
	End Property 'Selected

	<TypeConverter(GetType(StringConverter))> _
	Public Shadows Property Tag() As Object
		Get
			Return _tag
		End Get
		Set(ByVal Value As Object)
			_tag = Value
		End Set
	End Property 'Tag

	Public ReadOnly Property TextLabel() As String
		Get
			Return Text
		End Get
	End Property 'TextLabel

	''' <summary>
	''' Read-only here, so Select1 sets MyBase.Visible to show the item.
	''' </summary>
	Public Shadows ReadOnly Property Visible() As Boolean
		Get
			Return MyBase.Visible
		End Get
	End Property 'Visible

#End Region

#Region "Methods"

	Public Sub OnPropertyChanged()
	End Sub 'OnPropertyChanged

	Public Sub CopyFrom(ByVal Item As TabStripItem)
		If Not Item Is Nothing Then
			' A fresh clone has no Parent, so copying Selected does not clear any other items.
			Me.Selected = Item.Selected
			Me.Tag = Item.Tag

			Me.Text = Item.Text
			Me.BackColor = Item.BackColor
		End If
	End Sub 'CopyFrom

	Public Function Clone() As Object Implements System.ICloneable.Clone
		Dim tsi As New TabStripItem()
		tsi.CopyFrom(Me)

		Return tsi
	End Function 'Clone

	Public Sub Select1()
		' The item is made visible before selection so that the parent's repaint can draw it.
		MyBase.Visible = True
		Selected = True

		' Ensure the highlighted item is still visible as we may have
		' just selected an item in the additional button drop down.
		If Not Parent Is Nothing Then
			Parent.Invalidate()
		End If
	End Sub 'Select1

#End Region

End Class 'TabStripItem

#End Region

End Namespace 'TabStrip

' A data grid text-box column style that keeps its own copy of the header text, width limits and
' visibility, and maps string settings for alignment and edit mode onto the base column's
' Alignment and ReadOnly. Hiding the column does not remove it. It blanks the base header and
' makes the width getters report 0, while the stored header and widths are kept so that showing it
' again restores them.
Imports System.Windows.Forms
Public Class bsColTextBox
Inherits DataGridTextBoxColumn

    Private _MaxWidth As Integer = 60
    Private _MinWidth As Integer = 60
    Private _Visible As Boolean = True
    Private _HeaderText As String
    Private _EditMode As String

    Private _cAlign As String

    Dim SelectedRow As Integer = -1

    ''' <summary>
    ''' Shadows the base header. Every assigned value is stored in _HeaderText so Visible can
    ''' restore it later, but the base header receives it only while the column is visible.
    ''' </summary>
    Public Overloads Property HeaderText As String
        Get

            If _Visible Then
                Return MyBase.HeaderText

            Else
                Return ""

            End If

        End Get
        Set(ByVal value As String)
            _HeaderText = value
            MyBase.HeaderText = If(_Visible, value, "")
        End Set
    End Property

    ''' <summary>
    ''' Reports 0 while hidden without touching the stored value; with the default 60, a hidden
    ''' column reads 0 and reads 60 again once shown.
    ''' </summary>
    Public Property MaxWidth As Integer
        Get
            If _Visible Then
                Return _MaxWidth
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            _MaxWidth = value
        End Set
    End Property

    Public Property MinWidth As Integer
        Get
            If _Visible Then
                Return _MinWidth
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            _MinWidth = value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal value As Boolean)
            _Visible = value

            ' Restores from _HeaderText rather than the base header, because the base was blanked
            ' when the column was hidden.
            If _Visible Then
                MyBase.HeaderText = _HeaderText
            Else
                MyBase.HeaderText = ""
            End If

        End Set
    End Property

    Public Property cAlign As String
        Get
            Return _cAlign
        End Get
        Set(ByVal value As String)
            _cAlign = value
            ' Any value other than the two named constants, including Nothing, falls back to left
            ' alignment.
            Select Case _cAlign
                    Case Main.CN.CENTER
                        Me.Alignment = HorizontalAlignment.Center
                    Case Main.CN.RIGHT
                        Me.Alignment = HorizontalAlignment.Right
                    Case Else
                        Me.Alignment = HorizontalAlignment.Left
                End Select
        End Set
    End Property


    Public Property EditMode As String
        Get
            Return _EditMode
        End Get
        Set(value As String)
            _EditMode = value

            ' Only the exact NOEDIT constant makes the column read-only; every other value,
            ' including Nothing, leaves it editable.
            If _EditMode = Main.CN.NOEDIT Then
                Me.ReadOnly = True
            Else
                Me.ReadOnly = False
            End If

        End Set
    End Property

    ''' <summary>
    ''' Returns this same instance typed as its DataGridColumnStyle base.
    ''' </summary>
    Public ReadOnly Property DataGridColumn As DataGridColumnStyle
        Get
            Return Me
        End Get
    End Property


End Class

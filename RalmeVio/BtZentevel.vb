' Defines a Button base that keeps its icon at the middle-left and exposes ForeColor as TextColor,
' plus subclasses that each preset Name, Width, Height, caption and icon in their constructor.
' Each icon is read from Main.IC inside a Try with an empty Catch, so a failed read leaves the
' button without an icon. Where the alignment is set after the icon in the same Try, a failed read
' also skips it, leaving the base MiddleLeft alignment. Captions use & to mark the Alt-key
' mnemonic letter, and && to show a literal ampersand.
Imports System.Drawing
Imports System.Windows.Forms
''' <summary>
''' The program's button, base of every bsBt* and Bt* button. Its icon sits at the left of the
''' caption unless a subclass or the designer places it elsewhere.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class BtZentevel
Inherits System.Windows.Forms.Button
    ''' <summary>
    ''' Set by the designer; nothing reads it.
    ''' </summary>
    Public Property Hint As String = ""

    ''' <summary>
    ''' The caption's color, the same as ForeColor.
    ''' </summary>
    Public Property TextColor As Color
        Get
            Return ForeColor
        End Get
        Set(value As Color)
            ForeColor = value
        End Set
    End Property

    Public Sub New()
        ' This runs before any subclass constructor body, so subclasses that set no ImageAlign of
        ' their own keep MiddleLeft.
        ImageAlign = ContentAlignment.MiddleLeft
    End Sub
End Class
''' <summary>
''' Toolbar-sized button, 80 by 40, with its icon aligned top-center; the other bsBtTb classes below
''' follow the same pattern with their own caption and icon.
''' </summary>
Public Class bsBtTbClaims
Inherits BtZentevel
    Public Sub New()
        Name = "BtClaims"
        Width = 80
        Height = 40
        Text = "Clai&ms"
        Try
            Image = Main.IC.BtClaims_A
            ImageAlign = ContentAlignment.TopCenter
        Catch
        End Try
    End Sub
End Class
Public Class bsBtTbCoPay
Inherits BtZentevel
    Public Sub New()
        Name = "BtCoPay"
        Width = 80
        Height = 40
        Text = "C&o-Pay"
        Try
            Image = Main.IC.BtCoPay_A
            ImageAlign = ContentAlignment.TopCenter
        Catch
        End Try
    End Sub
End Class
Public Class bsBtTbPaynAdj
Inherits BtZentevel
    Public Sub New()
        Name = "BtPaynAdj"
        Width = 80
        Height = 40
        ' The doubled ampersand shows as one, so the caption reads "Pay & Adj" with P as the
        ' mnemonic.
        Text = "&Pay && Adj"
        Try
            Image = Main.IC.BtPaynAdj_A
            ImageAlign = ContentAlignment.TopCenter
        Catch
        End Try
    End Sub
End Class
Public Class bsBtTbTransactions
Inherits BtZentevel
    Public Sub New()
        ' Uses the same Name and icon as bsBtTransactions below; the two differ in size, caption
        ' padding and image alignment.
        Name = "BtTransactions"
        Width = 80
        Height = 40
        Text = "&Transactions"
        Try
            Image = Main.IC.BtTransact_A
            ImageAlign = ContentAlignment.TopCenter
        Catch
        End Try
    End Sub
End Class
''' <summary>
''' A 100 by 25 button with the icon at the base MiddleLeft alignment; the other 25-high buttons in
''' this set share this shape and differ only in width, caption and icon.
''' </summary>
Public Class bsBtTransactions
Inherits BtZentevel
    Public Sub New()
        Name = "BtTransactions"
        Width = 100
        Height = 25
        Text = "  &Transactions"
        Try
            Image = Main.IC.BtTransact_A
        Catch
        End Try
    End Sub
End Class
Public Class bsBtView
Inherits BtZentevel
    Public Sub New()
        Name = "BtView"
        Width = 90
        Height = 25
        Text = "&View"
        Try
            Image = Main.IC.BtView_A
        Catch
        End Try
    End Sub
End Class
Public Class BtEB
Inherits BtZentevel
    Public Sub New()
        Name = "BtEB"
        Width = 90
        Height = 25
        Text = "&Electronic"
        Try
            Image = Main.IC.BtElectronic_A
        Catch
        End Try
    End Sub
End Class
''' <summary>
''' Icon-only paging button, 32 by 28, with an empty caption and a centered icon; BtPageLast,
''' BtPageNext and BtPagePrev follow the same pattern with their own icons.
''' </summary>
Public Class BtPageFirst
Inherits BtZentevel
    Public Sub New()
        Name = "BtPageFirst"
        Width = 32
        Height = 28
        Text = ""
        Try
            Image = Main.IC.BtPageFirst_A
            ImageAlign = ContentAlignment.MiddleCenter
        Catch
        End Try
    End Sub
End Class
Public Class BtPageLast
Inherits BtZentevel
    Public Sub New()
        Name = "BtPageLast"
        Width = 32
        Height = 28
        Text = ""
        Try
            Image = Main.IC.BtPageLast_A
            ImageAlign = ContentAlignment.MiddleCenter
        Catch
        End Try
    End Sub
End Class
Public Class BtPageNext
Inherits BtZentevel
    Public Sub New()
        Name = "BtPageNext"
        Width = 32
        Height = 28
        Text = ""
        Try
            Image = Main.IC.BtPageNext_A
            ImageAlign = ContentAlignment.MiddleCenter
        Catch
        End Try
    End Sub
End Class
Public Class BtPagePrev
Inherits BtZentevel
    Public Sub New()
        Name = "BtPagePrev"
        Width = 32
        Height = 28
        Text = ""
        Try
            Image = Main.IC.BtPagePrev_A
            ImageAlign = ContentAlignment.MiddleCenter
        Catch
        End Try
    End Sub
End Class
Public Class BtPreview
Inherits BtZentevel
    Public Sub New()
        Name = "BtPreview"
        Width = 90
        Height = 25
        Text = "Pre&view"
        Try
            Image = Main.IC.BtPreview_A
        Catch
        End Try
    End Sub
End Class
Public Class BtPrint
Inherits BtZentevel
    Public Sub New()
        Name = "BtPrint"
        Width = 90
        Height = 25
        Text = "&Print"
        Try
            Image = Main.IC.BtPrint_A
        Catch
        End Try
    End Sub
End Class
Public Class bsBtRecurrence
Inherits BtZentevel
    Public Sub New()
        Name = "BtRecurrence"
        Width = 105
        Height = 25
        Text = "R&ecurrence"
        Try
            Image = Main.IC.BtRecurrence_A
        Catch
        End Try
    End Sub
End Class
Public Class BtReProcess
Inherits BtZentevel
    Public Sub New()
        Name = "BtReProcess"
        Width = 95
        Height = 25
        Text = "&Reprocess"
        Try
            Image = Main.IC.BtReProcess_A
        Catch
        End Try
    End Sub
End Class
''' <summary>
''' At 22 high this button is two pixels taller than BtSmDelete and BtSmEdit, which are 20 high.
''' </summary>
Public Class BtSmAdd
Inherits BtZentevel
    Public Sub New()
        Name = "BtSmAdd"
        Width = 65
        Height = 22
        Text = "&Add"
        Try
            Image = Main.IC.BtSmAdd_A
        Catch
        End Try
    End Sub
End Class
Public Class BtSmDelete
Inherits BtZentevel
    Public Sub New()
        Name = "BtSmDelete"
        Width = 65
        Height = 20
        Text = "&Delete"
        Try
            Image = Main.IC.BtSmDelete_A
        Catch
        End Try
    End Sub
End Class
Public Class BtSmEdit
Inherits BtZentevel
    Public Sub New()
        Name = "BtSmEdit"
        Width = 65
        Height = 20
        Text = "&Edit"
        Try
            Image = Main.IC.BtSmEdit_A
        Catch
        End Try
    End Sub
End Class
''' <summary>
''' Square 22 by 22 icon-only button with a centered icon.
''' </summary>
Public Class BtSmEmail
Inherits BtZentevel

    Public Sub New()
        ' This Name differs from the class name, so code that looks the control up by Name must
        ' use "BtEmail".
        Name = "BtEmail"
        Width = 22
        Height = 22
        Text = ""
        Try
            Image = Main.IC.BtEmail_A
            ImageAlign = ContentAlignment.MiddleCenter
        Catch
        End Try
    End Sub
End Class
''' <summary>
''' A 20 by 20 button with an empty caption; unlike the other icon-only buttons, its icon stays at
''' the left.
''' </summary>
Public Class BtSmPatient
Inherits BtZentevel
    Public Sub New()
        Name = "BtSmPatient"
        Width = 20
        Height = 20
        Text = ""
        Try
            ' Repeats the MiddleLeft alignment that the base constructor already sets.
            Image = Main.IC.BtSmPatient_A
            ImageAlign = ContentAlignment.MiddleLeft
        Catch
        End Try
    End Sub
End Class

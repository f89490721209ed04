' Gives the rest of the program one shared, read-only place to get its embedded images and icons,
' each property returning the matching My.Resources entry. There is no instance state, so any
' property can be read at any time without creating the class. Callers depend on these property
' names rather than on resource names, so a resource that is renamed or swapped only needs its
' getter changed here.
Imports System.Drawing

''' <summary>
''' All members are Shared, so callers write clsImages.Save and never create an instance.
''' </summary>
Public Class clsImages
    Public Shared ReadOnly Property Check() As Bitmap
        Get
            Return My.Resources.check_16
        End Get
    End Property

    Public Shared ReadOnly Property Lock() As Bitmap
        Get
            Return My.Resources.lock_16
        End Get
    End Property

    Public Shared ReadOnly Property Delete() As Bitmap
        Get
            Return My.Resources.delete_16
        End Get
    End Property
    ''' <summary>
    ''' The property name does not match its resource name (diskette_16); keep this getter in step
    ''' if that resource is renamed.
    ''' </summary>
    Public Shared ReadOnly Property Save() As Bitmap
        Get
            Return My.Resources.diskette_16
        End Get
    End Property

    Public Shared ReadOnly Property Print() As Bitmap
        Get
            Return My.Resources.print_16
        End Get
    End Property
    Public Shared ReadOnly Property CreateNew() As Bitmap
        Get
            Return My.Resources.doccadd
        End Get
    End Property

    Public Shared ReadOnly Property SplashImage() As Bitmap
        Get
            Return My.Resources.splash
        End Get
    End Property

    ''' <summary>
    ''' Key returns an Icon rather than a Bitmap, so a caller that needs a Bitmap must convert it,
    ''' for example with Icon.ToBitmap.
    ''' </summary>
    Public Shared ReadOnly Property Key() As Icon
        Get
            Return My.Resources.key24
        End Get
    End Property

    Public Shared ReadOnly Property Supplier() As Bitmap
        Get
            Return My.Resources.supplier
        End Get
    End Property

    Public Shared ReadOnly Property Members() As Bitmap
        Get
            Return My.Resources.members
        End Get
    End Property

    ''' <summary>
    ''' Keys is an Icon like Key, but it reads a different resource.
    ''' </summary>
    Public Shared ReadOnly Property Keys() As Icon
        Get
            Return My.Resources.keys
        End Get
    End Property
    ''' <summary>
    ''' NoMemberImage returns its own nomemphoto resource, for use wherever a Bitmap is needed in
    ''' the absence of a member photo.
    ''' </summary>
    Public Shared ReadOnly Property NoMemberImage() As Bitmap
        Get
            Return My.Resources.nomemphoto
        End Get
    End Property

    Public Shared ReadOnly Property Friends() As Bitmap
        Get
            Return My.Resources.Friends
        End Get
    End Property

    Public Shared ReadOnly Property Book() As Bitmap
        Get
            Return My.Resources.Book_icon
        End Get
    End Property

    Public Shared ReadOnly Property Money() As Bitmap
        Get
            Return My.Resources.table_money
        End Get
    End Property

    Public Shared ReadOnly Property Coins() As Bitmap
        Get
            Return My.Resources.coins_add
        End Get
    End Property

    Public Shared ReadOnly Property DocumentEmpty() As Bitmap
        Get
            Return My.Resources.Document_Empty
        End Get
    End Property

    ''' <summary>
    ''' MoneyClock reads the incomes resource, so searching by property name will not find it among
    ''' the resources.
    ''' </summary>
    Public Shared ReadOnly Property MoneyClock() As Bitmap
        Get
            Return My.Resources.incomes
        End Get
    End Property
    ''' <summary>
    ''' Excel48 reads the plain excel resource; the number appears only in the property name.
    ''' </summary>
    Public Shared ReadOnly Property Excel48() As Bitmap
        Get
            Return My.Resources.excel
        End Get
    End Property
    Public Shared ReadOnly Property Word48() As Bitmap
        Get
            Return My.Resources.word
        End Get
    End Property
    Public Shared ReadOnly Property PDF48() As Bitmap
        Get
            Return My.Resources.Pdf
        End Get
    End Property
    Public Shared ReadOnly Property HTML48() As Bitmap
        Get
            Return My.Resources.Html
        End Get
    End Property
    Public Shared ReadOnly Property JPEG48() As Bitmap
        Get
            Return My.Resources.jpeg_file
        End Get
    End Property
    ''' <summary>
    ''' ViewDocument, the last entry, maps to viewdoc and follows the same getter pattern as the
    ''' rest.
    ''' </summary>
    Public Shared ReadOnly Property ViewDocument() As Bitmap
        Get
            Return My.Resources.viewdoc
        End Get
    End Property
End Class

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' The wish list is kept in two places: the "Products" cache entry and WishList.bin. The cache is
''' read first and the file is used only when the cache is empty.
''' </summary>
Public Class WebForm1
    Inherits System.Web.UI.Page

    ' Requests run at the same time on several threads, but the cached list and WishList.bin are
    ' shared by all of them, so reading, adding to and saving the wish list take turns.
    Private Shared m_oWishLock As New Object

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Check to see if everything loaded the first time.  If so, pull the current information from the cache.
        If Not IsPostBack Then
            Me.UnCache() 'Calls a sub in the code behind module of this page to retrieve the
        End If                  'wishlist from the cache
    End Sub

    Private Sub cmdEnter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEnter.Click
        'Create the WishList object to send to the cache and save it.  Also clear out the two textboxes

        If Page.IsValid = True Then
            ' The serial number is stored as the typed text and is not converted to a number.
            Dim voOneProduct As New Product(txtProductName.Text, txtProductSN.Text)
            Dim voWishListToCache As WishList 'Note that this object is declared here because you need to clear out the reference to the
            'current object - otherwise there is the possibility that the new object will keep the data in memory from the previous object.
            'Therefore, to ensure that this doesn't happen, create the class with a scope of local level.
            SyncLock m_oWishLock
                voWishListToCache = CType(Cache("Products"), WishList)
                ' The cache entry may have been removed or never set, so the file is read instead.
                If voWishListToCache Is Nothing Then
                    voWishListToCache = Me.GetWishes
                End If
                voWishListToCache.Add(voOneProduct)
                ' Saving before UnCache puts the new list in the cache, so the list box then shows the
                ' added item.
                Me.SaveWishes(voWishListToCache)
            End SyncLock
            UnCache()
            txtProductName.Text = ""
            txtProductSN.Text = ""
        End If
    End Sub

    Public Sub UnCache()
        'Get the ArrayList from the Cache.  If it's empty, get the ArrayList from the Binary file
        Dim voWishes As WishList
        SyncLock m_oWishLock
            voWishes = CType(Cache("Products"), WishList)
            If voWishes Is Nothing Then
                voWishes = Me.GetWishes
            End If

            lstWishList.DataSource = voWishes
            lstWishList.DataTextField = "Name"
            lstWishList.DataValueField = "SerialNumber"
            lstWishList.DataBind()
        End SyncLock

    End Sub

    Private Function GetWishes() As WishList
        'Using the streaming information in the binary file, read the information into memory
        Dim voSerializer As New BinaryFormatter
        Dim voBinFileAccess As FileStream
        Dim voProductsFromFile As WishList

        ' Only a missing file gives an empty list, so the first run starts with no wishes. A file that
        ' cannot be read is an error, so that an add does not save over the wishes it holds.
        Try
            voBinFileAccess = New FileStream(MapPath("WishList.bin"), _
                                              FileMode.Open)
            voProductsFromFile = CType(voSerializer.Deserialize(voBinFileAccess), _
                                                        WishList)
        Catch e As FileNotFoundException
            voProductsFromFile = New WishList
        Finally
            If Not voBinFileAccess Is Nothing Then voBinFileAccess.Close()
        End Try
        Return voProductsFromFile
    End Function

    Public Sub SaveWishes(ByVal voWishes As WishList)
        'Create the serializer
        Dim voSerializer As New BinaryFormatter

        'Create the binary file (passing the name of the file and need to create it (FileMode.Create))
        Dim voBinFileAccess As New FileStream(MapPath("WishList.bin"), _
                                              FileMode.Create)
        'Write the information in the Arraylist to the binary file in streaming formal
        voSerializer.Serialize(voBinFileAccess, voWishes)
        voBinFileAccess.Close()
        ' Runs only when the write did not throw, so a failed save leaves the cache as it was.
        Cache("Products") = voWishes
    End Sub

    ''' <summary>
    ''' The buy list is not saved to the file or the cache; it lives only in the page.
    ''' </summary>
    Private Sub lstWishList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstWishList.SelectedIndexChanged
        'Add the selected item from the WishList to the Buy List
        ' A copy, since the wish list's own item is selected and a second pick would give the buy list
        ' two selected items, which a single-selection list box refuses to render.
        lstBuyList.Items.Add(New System.Web.UI.WebControls.ListItem(lstWishList.SelectedItem.Text, lstWishList.SelectedItem.Value))
    End Sub

    Private Sub cvSN_ServerValidate(ByVal source As System.Object, ByVal args As System.Web.UI.WebControls.ServerValidateEventArgs) Handles cvSN.ServerValidate
        Dim vsSN As String

        vsSN = args.Value
        'Verify that the contents of the text box are all digits
        If Not vsSN Like "*[!0-9]*" Then
            args.IsValid = True
        Else
            args.IsValid = False
        End If
    End Sub
End Class

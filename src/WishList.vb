Imports System

'This class represents a product that comes with an associated serial number.

<Serializable()> _
Public Class Product
    'Private variables 
    Private m_sName As String
    ''' <summary>
    ''' Field names are part of what BinaryFormatter writes to WishList.bin, so renaming them can
    ''' stop an existing file from loading and give an empty list.
    ''' </summary>
    Private m_sSN As String

    'This function is run whenever a new Product is created.  
    'The incoming vsName is assigned to the private variable m_sName
    'The same goes for the serial number.
    Public Sub New(ByVal vsName As String, ByVal vsSN As String)
        m_sName = vsName
        m_sSN = vsSN
    End Sub

    Public Property Name() As String
        'Read from the private variable m_sName
        Get
            Return m_sName
        End Get

        'write the value back to the private variable m_sName
        Set(ByVal Value As String)
            m_sName = Value
        End Set
    End Property

    Public Property SerialNumber() As String
        'Read from the private variable m_sSN
        Get
            Return m_sSN
        End Get

        'write the value back to the private variable m_sSN
        Set(ByVal Value As String)
            m_sSN = Value
        End Set
    End Property

End Class

<Serializable()> _
Public Class WishList
    Inherits System.Collections.ArrayList
    ''' <summary>
    ''' Hides the base Add, so a call through WishList only accepts a Product. Duplicates are not
    ''' checked.
    ''' </summary>
    Public Sub Add(ByVal voProduct As Product)
        MyBase.Add(voProduct)
    End Sub
End Class

''' <summary>
''' Carries three integer values, LicenseID, ProductID and RDPUsers, each through a plain get/set
''' property over a private backing field with no validation, so an unset value reads as zero. The
''' Serializable attribute lets serializers that honour it, such as BinaryFormatter, copy the three
''' private fields.
''' </summary>
<Serializable()> _
Public Class ExtendedLicenseDTO

    Private _LicenseID As Integer
    Public Property LicenseID() As Integer
        Get
            Return _LicenseID
        End Get
        Set(ByVal value As Integer)
            _LicenseID = value
        End Set
    End Property

    Private _ProductID As Integer
    Public Property ProductID() As Integer
        Get
            Return _ProductID
        End Get
        Set(ByVal value As Integer)
            _ProductID = value
        End Set
    End Property

    Private _RDPUsers As Integer
    Public Property RDPUsers() As Integer
        Get
            Return _RDPUsers
        End Get
        Set(ByVal value As Integer)
            _RDPUsers = value
        End Set
    End Property
End Class

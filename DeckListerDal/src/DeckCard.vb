''' <summary>
''' Pairs a card name with a copy count from 0 to 255 and a WorkStatus. The status values are
''' Working 0, Ok 1 and Error -1, and the alias names share those values, so for example Image
''' equals Ok. The name-and-quantity constructor queries the collection database through
''' CollectionDataAccess.GetOneByName and sets Ok when the card is stored, Working otherwise. The
''' three-argument constructor takes the status as given and does no lookup.
''' </summary>
<Serializable(), CLSCompliant(True)> _
 Public Class DeckCard
    Private m_Name As String
    Private m_Quantity As Byte
    Private m_Status As WorkStatus

    Public Enum WorkStatus As Integer
        Working
        Ok
        [Error] = -1
        ' The names the program's other parts use for the same three states.
        Waiting = Working
        NotImage = Working
        Added = Working
        Success = Ok
        Image = Ok
        Failed = [Error]
    End Enum

    Sub New()
        m_Name = ""
        m_Status = WorkStatus.Working
        m_Quantity = 0
    End Sub

    Sub New(ByVal Name As String, ByVal Quantity As Byte)
        m_Name = Name
        m_Quantity = Quantity
        If CollectionDataAccess.GetOneByName(m_Name) Is Nothing Then
            m_Status = WorkStatus.Working
        Else
            m_Status = WorkStatus.Ok
        End If
    End Sub

    Sub New(ByVal WorkStatus As WorkStatus, ByVal Name As String, ByVal Quantity As Byte)
        m_Status = WorkStatus
        m_Name = Name
        m_Quantity = Quantity
    End Sub

    Public Property Status() As WorkStatus
        Get
            Return m_Status
        End Get
        Set(ByVal Value As WorkStatus)
            m_Status = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property

    Public Property Quantity() As Byte
        Get
            Return m_Quantity
        End Get
        Set(ByVal Value As Byte)
            m_Quantity = Value
        End Set
    End Property

End Class

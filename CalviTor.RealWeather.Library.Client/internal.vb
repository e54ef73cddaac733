''' <summary>
''' Stores integers in an array that starts with 16 slots and doubles when full; Add returns each
''' value's index, and ToArray copies out only the filled part. Point2Int holds an x, y integer
''' pair.
''' </summary>
Friend Class IntArray
    Private m_values As Integer()
    Private m_nextIndex As Integer

    Public Sub New()
        m_values = New Integer(15) {}
    End Sub

    Public Function Add(v As Integer) As Integer
        If m_nextIndex = m_values.Length Then
            ' The upper bound m_nextIndex*2-1 doubles the length, so 16 full slots become 32.
            Dim newList As Integer() = New Integer(m_nextIndex * 2 - 1) {}
            Array.Copy(m_values, 0, newList, 0, m_nextIndex)
            m_values = newList
        End If
        m_values(m_nextIndex) = v
        m_nextIndex += 1
        Return m_nextIndex - 1
    End Function

    Public Function ToArray() As Integer()
        Dim res As Integer() = New Integer(m_nextIndex - 1) {}
        Array.Copy(m_values, 0, res, 0, m_nextIndex)
        Return res
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Return m_nextIndex
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As Integer
        Get
            ' Reads the backing array without checking Count, so an unfilled slot below capacity
            ' returns 0.
            Return m_values(index)
        End Get
    End Property

End Class

Friend Structure Point2Int
    Public x As Integer
    Public y As Integer
End Structure

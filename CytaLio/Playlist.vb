''' <summary>
''' A running order of songs. SongList is 0-based; PLIndex is the entry shown last.
''' </summary>
Public Class Playlist
    Private pPLID As Integer = 0
    Private pFromDB As Boolean = False
    Private pPLIndex As Integer = 0
    Private pSongList As New PLSongList

    Public Property PLID As Integer
        Get
            Return pPLID
        End Get
        Set(value As Integer)
            pPLID = value
        End Set
    End Property

    ''' <summary>True when the playlist was read from the database rather than made here.</summary>
    Public Property FromDB As Boolean
        Get
            Return pFromDB
        End Get
        Set(value As Boolean)
            pFromDB = value
        End Set
    End Property

    Public Property PLIndex As Integer
        Get
            Return pPLIndex
        End Get
        Set(value As Integer)
            pPLIndex = value
        End Set
    End Property

    Public Property SongList As PLSongList
        Get
            Return pSongList
        End Get
        Set(value As PLSongList)
            pSongList = value
        End Set
    End Property
End Class

''' <summary>
''' The entries of a playlist, from 0: Item (the default property), IndexOf, Count, Add, and
''' Remove(index), which removes the entry at that index.
''' </summary>
Public Class PLSongList
    Inherits System.Collections.ObjectModel.Collection(Of PLSong)

    Public Overloads Sub Remove(ByVal index As Integer)
        RemoveAt(index)
    End Sub
End Class

' Keeps a bounded undo/redo history of image snapshots, each stored as a clone that this class
' owns and disposes. Add discards entries after the current position and evicts the oldest once
' maxNum is reached. Undo and Redo move the position, clamped to the stored range, and GetImage
' returns a clone of the image there.
Option Strict On
<Serializable()> Public Class ImageReminder
    Private _buffer As List(Of Image)
    Private _maxNum As Integer

    ''' <summary>
    ''' Index of the current image. It starts at 0 with an empty list and is -1 after clear;
    ''' GetImage returns Nothing in both cases.
    ''' </summary>
    Private _nowNo As Integer

    Sub New(Optional ByVal maxNum As Integer = 100)
        If maxNum < 1 Then

            Throw New ArgumentException("0以下の値は設定できません", "maxNum")

        End If

        Me._buffer = New List(Of Image)
        Me._maxNum = maxNum
    End Sub

#Region "プロパティ"
    Public ReadOnly Property now() As Integer
        Get
            Return Me._nowNo
        End Get
    End Property
#End Region

#Region "メソッド"

    ''' <summary>
    ''' Drops and disposes any redo entries past the current position, evicts and disposes the oldest
    ''' once maxNum images are held, and stores a clone, so the caller keeps ownership of img.
    ''' </summary>
    Public Sub Add(ByVal img As Image)
        If img Is Nothing Then

            Throw New ArgumentNullException("img")

        End If

        ' With maxNum 3, [A,B,C] and now 0 after two Undos, B and C are disposed and removed;
        ' adding D then gives [A,D] with now 1.
        If Me._nowNo < Me._buffer.Count - 1 Then
            For i As Integer = Me._nowNo + 1 To Me._buffer.Count - 1
                Me._buffer(i).Dispose()
            Next
            Me._buffer.RemoveRange(Me._nowNo + 1, Me._buffer.Count - Me._nowNo - 1)
        End If

        If Me._buffer.Count = _maxNum Then
            Me._buffer(0).Dispose()
            Me._buffer.RemoveAt(0)
        End If

        Me._buffer.Add(CType(img.Clone(), Image))
        Me._nowNo = Me._buffer.Count - 1

    End Sub


    Public Function GetImage() As Image
        If Me._nowNo < 0 Or Me._nowNo > Me._buffer.Count - 1 Then Return Nothing

        ' Returns a clone, so the caller can dispose it without damaging the history.
        Return CType(Me._buffer.Item(Me._nowNo).Clone(), Image)
    End Function

    Public Sub Undo()
        Me._nowNo -= 1
        If Me._nowNo > Me._buffer.Count - 1 Then Me._nowNo = Me._buffer.Count - 1
        ' On an empty list, both clamps run and leave the position at 0.
        If Me._nowNo < 0 Then Me._nowNo = 0
    End Sub
    Public Sub Redo()
        Me._nowNo += 1
        If Me._nowNo > Me._buffer.Count - 1 Then Me._nowNo = Me._buffer.Count - 1
        If Me._nowNo < 0 Then Me._nowNo = 0
    End Sub
    Public Sub clear()
        For Each img As Image In Me._buffer
            img.Dispose()
        Next
        Me._buffer.Clear()
        Me._nowNo = -1
    End Sub
#End Region

End Class

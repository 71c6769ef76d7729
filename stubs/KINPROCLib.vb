' Working replacement of the kinetic-module data objects library (KINPROCLib), which cannot be had
' here. Written from the wizard's calls only: real 1-based collections, nothing canned. StrColl and
' KinClsColl are interfaces implemented by StrCollClass and KinClsCollClass, the way interop names
' classes, so that TypeName() of an equation list reads "StrCollClass".
Namespace KINPROCLib

    Public Class Var
        Public Property Name As String = ""
        Public Property Value As Double
        ' "Free" or "Fixed"
        Public Property Spec As String = "Free"
    End Class

    Public Class VarColl
        Private ReadOnly Items As New List(Of Var)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Var
            Get
                Return Items(Index - 1)
            End Get
        End Property

        Public Function Add(ByVal NewVar As Var) As Integer
            Items.Add(NewVar)
            Return Items.Count
        End Function

        Public Function AddVar(ByVal Name As String, ByVal Value As Double) As Integer
            Return Add(New Var With {.Name = Name, .Value = Value})
        End Function

        Public Sub Remove(ByVal Index As Integer)
            Items.RemoveAt(Index - 1)
        End Sub
    End Class

    Public Interface StrColl
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(ByVal Index As Integer) As String
        Function Add(ByVal Text As String) As Integer
        Sub Remove(ByVal Index As Integer)
        Sub RemoveAll()
    End Interface

    Public Class StrCollClass
        Implements StrColl
        Private ReadOnly Items As New List(Of String)

        Public ReadOnly Property Count As Integer Implements StrColl.Count
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As String Implements StrColl.Item
            Get
                Return Items(Index - 1)
            End Get
        End Property

        Public Function Add(ByVal Text As String) As Integer Implements StrColl.Add
            Items.Add(Text)
            Return Items.Count
        End Function

        Public Sub Remove(ByVal Index As Integer) Implements StrColl.Remove
            Items.RemoveAt(Index - 1)
        End Sub

        Public Sub RemoveAll() Implements StrColl.RemoveAll
            Items.Clear()
        End Sub
    End Class

    ''' <summary>Variables, equations and structure parameters of one part of the module.</summary>
    Public Class VarGroup
        Public ReadOnly Property Var As New VarColl
        Public ReadOnly Property Eqn As StrColl = New StrCollClass
        Public ReadOnly Property Param As New VarColl
    End Class

    Public Class KinCls
        Public Property Name As String = ""
        Public ReadOnly Property NDCls As New VarGroup
        Public ReadOnly Property DistCls As New VarGroup
        Public ReadOnly Property NDRxn As New VarGroup
        Public ReadOnly Property DistRxn As New VarGroup
    End Class

    Public Interface KinClsColl
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(ByVal Index As Integer) As KinCls
        Default ReadOnly Property Item(ByVal Name As String) As KinCls
        Function Add(ByVal NewCls As KinCls) As Integer
        Sub Remove(ByVal Index As Integer)
    End Interface

    Public Class KinClsCollClass
        Implements KinClsColl
        Private ReadOnly Items As New List(Of KinCls)

        Public ReadOnly Property Count As Integer Implements KinClsColl.Count
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As KinCls Implements KinClsColl.Item
            Get
                Return Items(Index - 1)
            End Get
        End Property

        ''' <summary>The class of that name, compared without case; Nothing when there is none.</summary>
        Default Public ReadOnly Property Item(ByVal Name As String) As KinCls Implements KinClsColl.Item
            Get
                Return Items.Find(Function(c) StrComp(c.Name, Name, CompareMethod.Text) = 0)
            End Get
        End Property

        Public Function Add(ByVal NewCls As KinCls) As Integer Implements KinClsColl.Add
            Items.Add(NewCls)
            Return Items.Count
        End Function

        Public Sub Remove(ByVal Index As Integer) Implements KinClsColl.Remove
            Items.RemoveAt(Index - 1)
        End Sub
    End Class

    Public Class KinModule
        Public Property Name As String = ""
        Public ReadOnly Property NDGlb As New VarGroup
        Public ReadOnly Property DistGlb As New VarGroup
        Public ReadOnly Property KinCls As KinClsColl = New KinClsCollClass
    End Class

End Namespace

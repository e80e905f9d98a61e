Imports System.IO

Public Class alrAlarmSystem
    Implements IEnumerable, IEnumerator

    Private iIndex As Integer
    Private iCount As Integer
    Private mCol As Collection

    Sub New()
        mCol = New Collection
    End Sub
    Public ReadOnly Property Current() As Object Implements IEnumerator.Current
        Get
            ' Valid only after MoveNext has returned True; at iIndex 0 the 1-based Collection has
            ' no item.
            Current = mCol.Item(iIndex)
        End Get
    End Property

    Public Sub Reset() Implements IEnumerator.Reset
        iIndex = 0
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' The enumerator is this object itself, so two For Each loops over the same instance at
        ' once share and reset one position.
        iIndex = 0
        Return Me
    End Function

    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
        ' The Collection is 1-based, so the index is raised before Current is read. After the
        ' first call iIndex is 1, and the loop ends once iIndex reaches iCount.
        If iIndex < iCount Then
            iIndex += 1
            MoveNext = True
        Else
            MoveNext = False
        End If
    End Function

    ''' <summary>
    ''' '     +--- Metodo  : initAlarms
    '''      | Tipo    : Funzione
    '''      | Version : 1.0.0.0
    '''      | Data    : 23/10/2020
    '''      +---
    ''' </summary>
    Public Function initAlarms(fName As String) As Long
        Dim ix As Long = 0
        Dim f As StreamReader
        Dim oneLine As String()
        Dim nLinea As Integer
        Dim grpName As String
        Dim num As Short
        Dim oneBit As String
        Dim oneMsg As String
        Dim oneGroup As alrAlrGroup
        Dim alrToInsert As alrOneAlarm
        Dim i As Integer = 0
        Dim row As String()
        Dim Abilitato As Boolean

        Try
            If File.Exists(fName) Then
                f = File.OpenText(fName)
                ' Lines end in CR LF or in LF; the empty entries between them and after the last
                ' line break are dropped.
                oneLine = f.ReadToEnd.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                f.Close()
                ix = UBound(oneLine)
                For nLinea = 0 To ix
                    row = oneLine(nLinea).Split(",")
                    ' The first field reads as prefix:group.bit. The group is the text between the
                    ' first ':' and the next '.', and the bit is the text after the first '.'.
                    ' Without a ':', IndexOf gives -1 and the group starts at the first character.
                    num = row(0).IndexOf(":")
                    grpName = row(0).Substring(num + 1)
                    num = grpName.IndexOf(".")
                    ' With no '.' in the group text, num is -1 and Remove throws, which ends the
                    ' whole load through the Catch.
                    grpName = grpName.Remove(num)
                    num = row(0).IndexOf(".")
                    oneBit = row(0).Substring(num + 1)

                    ' The second field is compared as a number, so it must be numeric; any nonzero
                    ' value gives Abilitato True.
                    Abilitato = (row(1) <> 0)
                    ' Collection.Add throws on a repeated key, so lines for an existing group are
                    ' added to that group instead of creating a new one.
                    If mCol.Contains(grpName) Then     'esiste già il gruppo 
                        oneGroup = mCol.Item(grpName)
                        ' Alarms are added without a key and can be reached only by their 1-based
                        ' position.
                        oneGroup.addAlarm(row(2), Convert.ToInt16(oneBit), Abilitato, False)  'aggiungo l'allarme
                    Else
                        ' mi devo creare il gruppo e l'allarme
                        oneGroup = addGroup(grpName)
                        ' addGroup stores the key only in the collection, not in the group, so the
                        ' name is copied here.
                        oneGroup.grpName = grpName
                        oneGroup.addAlarm(row(2), Convert.ToInt16(oneBit), Abilitato, False)
                    End If
                Next

                For Each oneGroup In mCol
                    For Each alrToInsert In oneGroup
                        i = i + 1
                    Next
                Next
                ' The result is the number of alarms across all groups, not the number of lines
                ' read.
                initAlarms = i
            Else
                initAlarms = 0
            End If
        Catch ex As Exception
            ' Any malformed line returns 0, but groups and alarms added before that line stay in
            ' the collection.
            initAlarms = 0
        End Try
    End Function

    ''' <summary>
    ''' '     +--- Metodo  : AddGroup
    '''      | Tipo    : Funzione
    '''      | Version : 1.0.0.0
    '''      | Data    : 23/10/2020
    '''      +---
    ''' </summary>
    Public Function addGroup(Optional sKey As String = "") As alrAlrGroup
        ' crea un nuovo oggetto
        Dim objNewMember As alrAlrGroup
        objNewMember = New alrAlrGroup

        ' se è stata indicata una chiave 
        ' aggiungi l'oggetto alla raccolta 
        ' specificando tale chiave.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        ' restituisci l'oggetto creato.
        addGroup = objNewMember
        objNewMember = Nothing

        iIndex = 0
        ' MoveNext stops at iCount, so the count must be refreshed after every Add for the new
        ' item to be enumerated.
        iCount = mCol.Count()
    End Function

    ''' <summary>
    ''' '     +--- Proprieta : numActiveAlarms
    '''      | Tipo    : Get
    '''      | Version : 1.0.0.0
    '''      | Data    : 23/10/2020
    '''      +--- si scorrono tutti gli allarmi e vengono conteggiati solo quelli presenti
    ''' </summary>
    Public ReadOnly Property numActiveAlarms()
        Get
            Dim num As Long
            Dim oneGroup As alrAlrGroup
            Dim oneAlrm As alrOneAlarm

            ' si scorrono tutti gli allarmi e vengono conteggiati solo quelli presenti
            For Each oneGroup In mCol
                For Each oneAlrm In oneGroup
                    ' Abilitato decides which bit state counts as active: with True the alarm
                    ' counts when its bit is set, with False when it is clear. With Value 5 (101),
                    ' an alarm on bit 0 marked True and one on bit 1 marked False both count.
                    If (oneGroup.testBit(oneAlrm.addrBit) And oneAlrm.Abilitato) Or (Not oneGroup.testBit(oneAlrm.addrBit) And Not oneAlrm.Abilitato) Then
                        num = num + 1
                    End If
                Next
            Next
            numActiveAlarms = num
        End Get
    End Property

    Public ReadOnly Property Count()
        Get
            ' This is the number of groups, not of alarms.
            Count = mCol.Count()

        End Get
    End Property


End Class

Public Class alrAlrGroup
    Implements IEnumerable, IEnumerator


    Private iIndex As Integer
    Private iCount As Integer

    Private mCol As Collection
    Private Const NUMALLARMI As Integer = 100

    Private mvarAbilitato As Boolean
    Private mvarIndex As Long
    Private mvargrpName As String

    ''' <summary>
    ''' This is the controller word read by testBit. Until it is set it stays 0, so only alarms with
    ''' Abilitato False count as active.
    ''' </summary>
    Private mvarWordValue As Long ' iDato ' WORD

    Sub New()
        mCol = New Collection
    End Sub

    Public ReadOnly Property Current() As Object Implements IEnumerator.Current
        Get
            Current = mCol.Item(iIndex)
        End Get
    End Property

    Public Sub Reset() Implements IEnumerator.Reset
        iIndex = 0
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        iIndex = 0
        Return Me
    End Function

    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
        If iIndex < iCount Then
            iIndex += 1
            MoveNext = True
        Else
            MoveNext = False
        End If
    End Function


    ''' <summary>
    ''' '     +--- Metodo  : AddAlarm
    '''      | Tipo    : Funzione
    '''      | Version : 1.0.0.0
    '''      | Data    : 23/10/2020
    '''      +---
    ''' </summary>
    Public Function addAlarm(Msg As String, ABit As Integer, Abilitato As Boolean, Attivo As Boolean, Optional sKey As String = "") As alrOneAlarm
        ' crea un nuovo oggetto
        Dim objNewAlrm As alrOneAlarm
        objNewAlrm = New alrOneAlarm
        objNewAlrm.Msg = Msg
        objNewAlrm.addrBit = ABit
        objNewAlrm.Abilitato = Abilitato
        objNewAlrm.Attivo = Attivo
        ' se è stata indicata una chiave
        ' aggiungi l'oggetto alla raccolta
        ' specificando tale chiave.
        If Len(sKey) = 0 Then
            mCol.Add(objNewAlrm)
        Else
            mCol.Add(objNewAlrm, sKey)
        End If

        ' restituisci l'oggetto creato.
        addAlarm = objNewAlrm
        objNewAlrm = Nothing

        iIndex = 0
        ' As in addGroup, MoveNext relies on this cached count.
        iCount = mCol.Count()
    End Function

    Public ReadOnly Property Count() As Long
        Get
            Count = mCol.Count()
        End Get
    End Property

    ''' <summary>
    ''' '     +--- Proprieta : grpName
    '''      | Tipo    : get/let
    '''      | Version : 1.0.0.0
    '''      | Data    : 23/10/2020
    '''      +---
    ''' </summary>
    Public Property grpName() As String
        Get
            grpName = mvargrpName
        End Get
        Set(ByVal grpName As String)
            mvargrpName = grpName
        End Set
    End Property


    Public Property Index() As Long
        Get
            Index = mvarIndex
        End Get
        Set(ByVal Index As Long)
            mvarIndex = Index
        End Set
    End Property


    Default Public ReadOnly Property Item(vntIndexKey As Object) As alrOneAlarm
        Get
            ' utilizzato quando si fa riferimento ad un
            ' elemento della raccolta.
            ' vntIndexKey contiene la chiave indice oppure
            ' il nome indicata quando è stato aggiunto
            ' e riferimento al membro.
            item = mCol(vntIndexKey)
        End Get
    End Property

    Public Sub remove(vntIndexKey As Object)
        ' utilize when you remove iItem from collection
        ' vntIndexKey contains either the index
        ' or the key to the collection
        ' and either data type can be passed in.
        mCol.Remove(vntIndexKey)
        ' As in addAlarm, MoveNext relies on this cached count.
        iCount = mCol.Count()
    End Sub

    Public Function itemExists(sKey As String) As Boolean
        itemExists = mCol.Contains(sKey)
    End Function

    Public Property Value() As Long
        Get
            Value = mvarWordValue
        End Get
        Set(ByVal Value As Long)
            mvarWordValue = Value
        End Set
    End Property


    Public Function testBit(nBit As Integer) As Boolean
        ' The Double from 2 ^ nBit is converted to Long before the And, so nBit must stay within 0
        ' to 62. Any nonzero result gives True: Value 10 (1010) with nBit 1 gives 2, True; with
        ' nBit 2 gives 0, False.
        testBit = mvarWordValue And
               (2 ^ nBit)
    End Function

End Class

Public Class alrOneAlarm
    Implements IDisposable

    Protected disposed As Boolean = False

    Private mvarMsg As String
    Private mvarAddrBit As Integer   ' Int
    Private mvarAbilitato As Boolean
    Private mvarAttivo As Boolean
    Private mvarMemorizzato As Boolean
    Private mvarstackPosition As Integer  'posizione
    Private mvarDate As Date

    Public Property Abilitato() As Boolean
        Get
            Abilitato = mvarAbilitato
        End Get
        Set(ByVal Abilitato As Boolean)
            mvarAbilitato = Abilitato
        End Set
    End Property

    Public Property addrBit() As Integer
        Get
            addrBit = mvarAddrBit
        End Get
        Set(ByVal addrBit As Integer)
            mvarAddrBit = addrBit
        End Set
    End Property

    Public Property Attivo() As Boolean
        Get
            Attivo = mvarAttivo
        End Get
        Set(ByVal Attivo As Boolean)
            mvarAttivo = Attivo
        End Set
    End Property


    Public Property Memorizzato() As Boolean
        Get
            Memorizzato = mvarMemorizzato
        End Get
        Set(ByVal Memorizzato As Boolean)
            mvarMemorizzato = Memorizzato
        End Set
    End Property


    Public Property Msg() As String
        Get
            Msg = mvarMsg
        End Get
        Set(ByVal Msg As String)
            mvarMsg = Msg
        End Set
    End Property


    Public Property stackPosition() As Integer
        Get
            stackPosition = mvarstackPosition
        End Get
        Set(ByVal Value As Integer)
            mvarstackPosition = Value
        End Set
    End Property

    ''' <summary>
    ''' '     +--- Proprieta : alarmDateTime
    '''      | Tipo    : get/let
    '''      | Version : 1.0.0.0
    '''      | Data    : 23/10/2020
    '''      +---
    ''' </summary>
    Public Property alarmDateTime() As Date
        Get
            alarmDateTime = mvarDate
        End Get
        Set(value As Date)
            mvarDate = value
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
            End If
        End If
        Me.disposed = True
    End Sub

End Class

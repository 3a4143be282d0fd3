' Holds one processing standard and its category rows for transfer over WCF. Each of its dates
' comes in three forms: a DateTimeOffset, an AsSaved DateTimeOffset and a plain DateTime Date. The
' setters copy values without keeping the three forms in step, so code that changes one must set
' the others itself. Category rows travel in two ProcessingStandardCategory arrays, one for
' current rows and one named for deleted rows, and the serializer carries both in full.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects

  <DataContract(Name:="ProcessingStandard", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.SystemAdministration.BusinessObjects")>
  <DebuggerStepThrough()>
  <System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0")>
  Public Class ProcessingStandard
    Inherits WICBusinessObject

    ''' <summary>
    ''' EffectiveDt, EffectiveDtAsSaved and EffectiveDtDate share no logic. Setting EffectiveDt
    ''' leaves the other two at DateTimeOffset.MinValue and DateTime.MinValue until they are
    ''' assigned, and both of those defaults are sent as real values.
    ''' </summary>
    Private EffectiveDtField As DateTimeOffset
    Private EffectiveDtAsSavedField As DateTimeOffset
    Private EffectiveDtDateField As DateTime
    ''' <summary>
    ''' Unlike the effective and recorded dates, the end dates are nullable, so a standard can be
    ''' sent with no end. Nothing is written as a nil element, and readers must test HasValue before
    ''' using Value or they get an InvalidOperationException.
    ''' </summary>
    Private EndDtField As DateTimeOffset?
    Private EndDtAsSavedField As DateTimeOffset?
    Private EndDtDateField As DateTime?
    Private IDField As Guid
    Private InsertDtField As DateTime
    Private InsertStfpIDField As Guid
    Private ModifyDtField As DateTime
    Private ModifyStfpIDField As Guid
    ''' <summary>
    ''' Both arrays are Nothing until set, and they are then written as nil rather than empty.
    ''' Callers must test for Nothing as well as for Length = 0. Nothing in this class keeps a
    ''' category out of both arrays at once.
    ''' </summary>
    Private ProcessingStandardCategoryDeletedListField As ProcessingStandardCategory()
    Private ProcessingStandardCategoryListField As ProcessingStandardCategory()
    ''' <summary>
    ''' RecordedDt follows the same three-form pattern as EffectiveDt and is not nullable, so every
    ''' record carries some recorded value, even if it is only the default.
    ''' </summary>
    Private RecordedDtField As DateTimeOffset
    Private RecordedDtAsSavedField As DateTimeOffset
    Private RecordedDtDateField As DateTime

    <DataMember()>
    Public Property EffectiveDt() As DateTimeOffset
      Get
        Return EffectiveDtField
      End Get
      Set(value As DateTimeOffset)
        EffectiveDtField = value
      End Set
    End Property

    <DataMember()>
    Public Property EffectiveDtAsSaved() As DateTimeOffset
      Get
        Return EffectiveDtAsSavedField
      End Get
      Set(value As DateTimeOffset)
        EffectiveDtAsSavedField = value
      End Set
    End Property

    <DataMember()>
    Public Property EffectiveDtDate() As DateTime
      Get
        Return EffectiveDtDateField
      End Get
      Set(value As DateTime)
        EffectiveDtDateField = value
      End Set
    End Property

    <DataMember()>
    Public Property EndDt() As DateTimeOffset?
      Get
        Return EndDtField
      End Get
      Set(value As DateTimeOffset?)
        EndDtField = value
      End Set
    End Property

    <DataMember()>
    Public Property EndDtAsSaved() As DateTimeOffset?
      Get
        Return EndDtAsSavedField
      End Get
      Set(value As DateTimeOffset?)
        EndDtAsSavedField = value
      End Set
    End Property

    <DataMember()>
    Public Property EndDtDate() As DateTime?
      Get
        Return EndDtDateField
      End Get
      Set(value As DateTime?)
        EndDtDateField = value
      End Set
    End Property

    <DataMember()>
    Public Property ID() As Guid
      Get
        Return IDField
      End Get
      Set(value As Guid)
        IDField = value
      End Set
    End Property

    <DataMember()>
    Public Property InsertDt() As DateTime
      Get
        Return InsertDtField
      End Get
      Set(value As DateTime)
        InsertDtField = value
      End Set
    End Property

    <DataMember()>
    Public Property InsertStfpID() As Guid
      Get
        Return InsertStfpIDField
      End Get
      Set(value As Guid)
        InsertStfpIDField = value
      End Set
    End Property

    <DataMember()>
    Public Property ModifyDt() As DateTime
      Get
        Return ModifyDtField
      End Get
      Set(value As DateTime)
        ModifyDtField = value
      End Set
    End Property

    <DataMember()>
    Public Property ModifyStfpID() As Guid
      Get
        Return ModifyStfpIDField
      End Get
      Set(value As Guid)
        ModifyStfpIDField = value
      End Set
    End Property

    <DataMember()>
    Public Property ProcessingStandardCategoryDeletedList() As ProcessingStandardCategory()
      Get
        Return ProcessingStandardCategoryDeletedListField
      End Get
      Set(value As ProcessingStandardCategory())
        ProcessingStandardCategoryDeletedListField = value
      End Set
    End Property

    ''' <summary>
    ''' The setter stores the caller's array reference, not a copy. Changing an element of the
    ''' original array afterwards is visible through this property.
    ''' </summary>
    <DataMember()>
    Public Property ProcessingStandardCategoryList() As ProcessingStandardCategory()
      Get
        Return ProcessingStandardCategoryListField
      End Get
      Set(value As ProcessingStandardCategory())
        ProcessingStandardCategoryListField = value
      End Set
    End Property

    <DataMember()>
    Public Property RecordedDt() As DateTimeOffset
      Get
        Return RecordedDtField
      End Get
      Set(value As DateTimeOffset)
        RecordedDtField = value
      End Set
    End Property

    <DataMember()>
    Public Property RecordedDtAsSaved() As DateTimeOffset
      Get
        Return RecordedDtAsSavedField
      End Get
      Set(value As DateTimeOffset)
        RecordedDtAsSavedField = value
      End Set
    End Property

    <DataMember()>
    Public Property RecordedDtDate() As DateTime
      Get
        Return RecordedDtDateField
      End Get
      Set(value As DateTime)
        RecordedDtDateField = value
      End Set
    End Property

  End Class
End Namespace

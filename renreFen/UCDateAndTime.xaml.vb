Imports System.Windows
Imports System.Windows.Controls

Partial Public Class UCDateAndTime
    Inherits UserControl

    Dim _myValue As Date
    ''' <summary>
    ''' The setter pushes the value into both pickers before storing it. The getter reads only the
    ''' dependency property.
    ''' </summary>
    Public Property myValue() As Date
        Get
            Return CDate(GetValue(myValueProperty))
        End Get
        Set(value As Date)
            _myValue = value
            myDate.DisplayDate = _myValue.Date
            myDate.SelectedDate = _myValue.Date
            myTime.Value = _myValue
            SetValue(myValueProperty, value)
        End Set
    End Property
    Private Shared ReadOnly myValueProperty As DependencyProperty = DependencyProperty.Register("myValue", GetType(DateTime), GetType(UCDateAndTime), New PropertyMetadata(Today))

    Public Event myValueChanged()

    ''' <summary>
    ''' This handler runs when either picker changes. A missing time counts as midnight, so a date
    ''' of 3 May with a time of 14:30 gives 3 May 14:30. Setting myValue writes back into the
    ''' pickers, which can raise their change events again.
    ''' </summary>
    Public Sub setMyValue() Handles myDate.SelectedDateChanged, myTime.ValueChanged
        'Make sure date has a value
        If myDate.SelectedDate Is Nothing Then
            ' Setting SelectedDate here raises SelectedDateChanged, which re-enters this handler.
            myDate.SelectedDate = myDate.DisplayDate
        End If

        'Add the date and time
        myValue = myDate.SelectedDate.Value.Add(If(myTime.Value.HasValue, myTime.Value.Value.TimeOfDay, TimeSpan.Zero))

        'Fire event
        RaiseEvent myValueChanged()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' On load, the stored value is copied into both pickers. If it was never set, that value is
    ''' the Today default from the metadata.
    ''' </summary>
    Private Sub DateAndTime_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        myDate.DisplayDate = myValue.Date
        ' The time goes in before the date, so the change events do not take a missing time as
        ' midnight and write that back into myValue.
        myTime.Value = myValue
        myDate.SelectedDate = myValue.Date
    End Sub
End Class

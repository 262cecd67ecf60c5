Public Module Module1
#Region "Date"

    ''' <summary>
    ''' Returns the Date changed to the target time
    ''' </summary>
    ''' <param name="date">the date to be changed</param>
    ''' <param name="targetTime">the target time which needs to be changed</param>
    ''' <returns>Date changed to the target time</returns>
    ''' <remarks>
    ''' You can use following methods as a target time
    ''' <code>
    ''' AtTime(DateTime.Now, "10am")
    ''' </code>
    ''' </remarks>
    Public Function AtTime([date] As DateTime, targetTime As String) As DateTime
        Const className As String = "DateExtenders"
        Dim dt As String
        Dim dateResult as DateTime = [date]
        
        Try
            If String.IsNullOrEmpty(targetTime) Then Throw New ArgumentNullException("A valid target time must be provided")
            ' Only the day is kept from the input and its original time of day is dropped, so
            ' "10am" yields that same day at 10:00:00. The text is written and read in the invariant
            ' culture, so English month names and am/pm parse under any culture.
            dt = String.Format("{0} {1}", [date].ToString("dd MMMM yyyy", CultureInfo.InvariantCulture), targetTime)
            If (Date.TryParse(dt, CultureInfo.InvariantCulture, DateTimeStyles.None, Nothing)) Then
                dateResult = Date.Parse(dt, CultureInfo.InvariantCulture)
            Else
                Throw New Exception(String.Format("The date and time provided do not evaluate to a valid date ( {0} )", dt))
            End If
        Catch ex As Exception
            ' Every failure, including the empty-time and invalid-date checks above, reaches
            ' callers wrapped here, with the detail in InnerException.
            Throw New Exception(String.Format("{0}.AtTime Error", className), ex)
        End Try
        Return dateResult
    End Function

#End Region

    
End Module

Imports System.Reflection
Imports System.Xml.Linq

Namespace Global.YemekSepetiDto

    ''' <summary>
    ''' An order of the Yemek Sepeti message service as GetOrder reads it from the message's XML.
    ''' </summary>
    Public Class Order
        Public Property Id As String
        Public Property MessageId As String
        Public Property CustomerId As String
        Public Property CustomerName As String
        Public Property CustomerPhone As String
        Public Property Address As String
        Public Property AddressDescription As String
        Public Property Region As String
        Public Property City As String
        Public Property OrderNote As String
        Public Property OrderTotal As String
        Public Property PaymentNote As String
        Public Property Product As New List(Of Product)
    End Class

    ''' <summary>
    ''' A line of the order. ParentIndex above 0 marks a sub-item; OptionIds and Options are lists
    ''' separated by "|".
    ''' </summary>
    Public Class Product
        Public Property Id As String
        Public Property Name As String
        Public Property Price As String
        Public Property Quantity As String
        Public Property ParentIndex As String
        Public Property OptionIds As String
        Public Property Options As String
    End Class

    Public Class Dtos
        ''' <summary>
        ''' Reads the order from an XML file: the first element named order (or the root), its
        ''' values taken from attributes or child elements of the same name (any case), and every
        ''' element named product below it as a line.
        ''' </summary>
        Public Shared Function GetOrder(fileName As String) As Order
            Dim doc = XDocument.Load(fileName)
            Dim orderEl = doc.Descendants().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, "order", StringComparison.OrdinalIgnoreCase))
            If orderEl Is Nothing Then orderEl = doc.Root
            Dim result As New Order
            Fill(orderEl, result)
            For Each p In orderEl.Descendants().Where(Function(x) String.Equals(x.Name.LocalName, "product", StringComparison.OrdinalIgnoreCase))
                Dim line As New Product
                Fill(p, line)
                result.Product.Add(line)
            Next
            Return result
        End Function

        Private Shared Function Deger(el As XElement, ad As String) As String
            Dim a = el.Attributes().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, ad, StringComparison.OrdinalIgnoreCase))
            If a IsNot Nothing Then Return a.Value
            Dim c = el.Elements().FirstOrDefault(Function(x) String.Equals(x.Name.LocalName, ad, StringComparison.OrdinalIgnoreCase))
            If c IsNot Nothing AndAlso Not c.HasElements Then Return c.Value
            Return Nothing
        End Function

        Private Shared Sub Fill(el As XElement, target As Object)
            For Each prop As PropertyInfo In target.GetType().GetProperties()
                If prop.PropertyType Is GetType(String) Then prop.SetValue(target, Deger(el, prop.Name), Nothing)
            Next
        End Sub
    End Class

End Namespace

Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Convert
Imports System.IO


Public Class myData1
    Private Shared vSymbols(,) As Char '(heigth,width)
    Private Shared vNumRows As Integer
    Private Shared vNumColumns As Integer

    Public Shared Sub fInit()
        vNumRows = 10
        vNumColumns = 2
        ReDim vSymbols(vNumRows - 1, vNumColumns - 1)
    End Sub

    Public Sub fInit2(ByVal vNumRows1 As Integer)
        If vNumRows1 <= 0 Then
            Exit Sub
        End If
        vNumColumns = 2
        vNumRows = vNumRows1
        ReDim vSymbols(vNumRows - 1, vNumColumns - 1)
    End Sub

    Public Function fGetNumRows()
        Return vNumRows
    End Function

    'Очистка массива vSymbols - приведение его к начальному состоянию
    Public Function fClearArray(ByVal vNumRows1) As Boolean
        If vNumRows <= 0 Then
            Return False
        End If
        If vNumColumns <= 0 Then
            Return False
        End If

        If vNumRows1 > vNumRows Then
            Return False
        End If

        For vvvi = 0 To vNumRows1 - 1
            For vvvj = 0 To vNumColumns - 1
                vSymbols(vvvi, vvvj) = Chr(0)
            Next
        Next
        Return True
    End Function

    Private vvvi, vvvj As Integer

    'Вовзвращаемое значение функции: false - ошибки нет, true - есть
    '
    Public Function fGetSymbol(ByRef vChar As Char, ByVal vNumRow As Integer, ByVal vNumColumn As Integer, ByRef vFlagError As Integer) As Boolean
        If vNumRow > vNumRows - 1 Then
            vFlagError = 2
            Return True
        End If
        If vNumColumn > vNumColumns - 1 Then
            vFlagError = 3
            Return True
        End If

        vChar = vSymbols(vNumRow, vNumColumn)

        Return False
    End Function

    'Вовзвращаемое значение функции: false - ошибки нет, true - есть
    Public Function fSetSymbol(ByRef vChar As Char, ByVal vNumRow As Integer, ByVal vNumColumn As Integer, ByRef vFlagError As Integer) As Boolean
        If vNumRow > vNumRows - 1 Then
            vFlagError = 2
            Return True
        End If
        If vNumColumn > vNumColumns - 1 Then
            vFlagError = 3
            Return True
        End If

        vSymbols(vNumRow, vNumColumn) = vChar


        Return False
    End Function

End Class

Public Class myFunction

    Private vLocRM As System.Resources.ResourceManager
    Public i, j As Integer
    'Перейти из 10 сс в 6 сс
    Public Sub fRez(ByVal k As Integer)
        i = 0
        j = 0
        i = k Mod 10
        j = (k - i) / 10
    End Sub

    'Перейти из 16 сс в 10 сс
    Public Function fF_10(ByVal k As Integer) As Integer
        Dim a As Integer = 0
        a = k Mod 16
        Return (k - a) / 16 * 10 + a
    End Function

    'Перейти из 10 сс в n сс, n<10
    Public Sub fRez_N(ByVal n As Integer, ByVal k As Integer)
        i = 0
        j = 0
        i = k Mod n
        j = (k - i) / n
    End Sub
    'Перейти из n сс в 10 сс
    Public Function fN_10(ByVal n As Integer, ByVal k As Integer) As Integer
        Dim a As Integer = 0
        a = k Mod n
        Return (k - a) / n * 10 + a
    End Function
    'Перейти из 10 сс в n сс
    Public Function f10_N(ByVal n As Integer, ByVal k As Integer) As Integer
        Dim a As Integer = 0
        a = k Mod 10
        Return (k - a) / 10 * n + a
    End Function

    Public Function fSa(ByVal k As Integer) As Integer
        Dim a As Integer = 0
        a = k Mod 2
        Return (k + a) / 2
    End Function

    Public Function fDN(ByVal n As Integer, ByVal k As Integer) As Integer
        Dim a As Integer = 0
        a = k Mod n
        Return (k - a) / n
    End Function

    'Bubble sorting - сортировка пузырьком
    'bm - 0/1/2 - неуказанно (определено по умолчанию)/по возрастанию/ по убыванию, 
    'может быть изменено при формировании интерфейса (шаг 1)
    'mas - сортируемый массив, s - начальный элемент, p - конечный элемент, st - на сколько элементов сдвиг,
    'bm, s, p, st - желательно предусмотерть в интерфейсе
    'показан вариант - по 2-му столбцу
    'если все сделано верно - во входных данных ошибки нет, то функция возвращает 0
    'если есть ошибка во входных данных, то есть какой-то из входных параметров был выбран среди других некорректно
    'тогда функция вернет 1 или -1, т.е. что-то отличное от 0
    Public Function fSort2M(ByRef mas(,) As Integer, ByVal bm As Integer, ByVal s As Integer, ByVal p As Integer, ByVal st As Integer, ByVal g As Integer) As Integer
        'проверка, чтобы мы не сортировали одномерный массив
        If mas.GetLength(0) = 1 Then
            Exit Function
        End If

        If bm <= 0 Or bm >= 3 Then
            Exit Function
        End If

        If st = 0 Then
            Exit Function
        End If

        If s < p And st < 0 Then
            Exit Function
        End If
        If s > p And st > 0 Then
            Exit Function
        End If

        Dim temp As Integer
        Dim i, j As Integer

        Dim u As Integer = 1


        Do While u <> 0
            u = 0
            For i = s To p Step st
                If i + 1 >= mas.GetLength(0) Then Continue For
                If mas(i, g) < mas(i + 1, g) And bm = 2 Then
                    For j = 0 To mas.GetLength(1) - 1
                        temp = mas(i + 1, j)
                        mas(i + 1, j) = mas(i, j)
                        mas(i, j) = temp
                    Next
                    u += 1
                End If

                If mas(i, g) > mas(i + 1, g) And bm = 1 Then
                    For j = 0 To mas.GetLength(1) - 1
                        temp = mas(i + 1, j)
                        mas(i + 1, j) = mas(i, j)
                        mas(i, j) = temp
                    Next
                    u += 1
                End If
            Next
        Loop

        Return 0
    End Function

    'Расчет площади эллеопса (r=2m)
    Public Function fEl(ByVal x1 As Integer, ByVal y1 As Integer, ByVal y2 As Integer) As Integer
        Dim x, y, lg, env, nerv, evr, vLgS As Double
        Dim S As Double
        Dim ans As Integer = -1

        x = x1
        y = y1

        lg = y / x
        env = (x ^ 2 + y ^ 2) ^ (1 / 2)
        nerv = ((x + y) ^ 2 / 2) ^ (1 / 2) - (2 * y ^ 2) ^ (1 / 2)
        evr = (env ^ 2 - nerv ^ 2) ^ (1 / 2)
        S = (nerv ^ 2 + evr ^ 2 * lg ^ -2) ^ (1 / 2)
        vLgS = lg * S
        y = y2


        Dim u As Double = 20
        Do
            x = u
            env = (x ^ 2 + y ^ 2) ^ (1 / 2)
            nerv = ((x + y) ^ 2 / 2) ^ (1 / 2) - (2 * y ^ 2) ^ (1 / 2)
            evr = vLgS / S * (S ^ 2 - nerv ^ 2) ^ (1 / 2)
            env = (nerv ^ 2 + evr ^ 2) ^ (1 / 2)
            x = (env ^ 2 - y ^ 2) ^ (1 / 2)

            Dim i1 As Double = Math.Round(u, 1)
            Dim i2 As Double = Math.Round(x, 1)
            If i1 = i2 Then
                ans = i1
                Exit Do
            End If
            u += 0.1
        Loop Until u > 32
        Return ans
    End Function

    'Проверка ключа
    '
    ' - vKey - ключ
    ' - 1/0 - ключ доступен/недоступен
    '
    Public Function fKeyCheck(ByVal vKey As String) As Integer
        If vKey = "" Then
            Return 0
        End If
        Dim A, B As Long
        Dim vDigit As Long
        Dim vSymbol As Char
        Dim vMaxLong As Integer = 340
        Dim vLenNumZnach As Integer = vKey.Length

        'Расчет А
        A = 0

        For myGlobalData.vvi = 0 To vLenNumZnach - 1
            vSymbol = vKey.Substring(vLenNumZnach - 1 - myGlobalData.vvi, 1)
            '2. Проверка #0. Если символ не допустимый => номер не проходит.
            If Not fCheckChar(vSymbol) Then
                Return 0
            End If
            B = Convert.ToInt32(vSymbol)
            If (B >= 48 And B <= 57) Then
                vDigit = Convert.ToInt32(vSymbol) - 48
            End If
            If (B >= 65 And B <= 90) Then
                vDigit = Convert.ToInt32(vSymbol) - 65 + 10
            End If

            A = A + vDigit * (36 ^ myGlobalData.vvi)
        Next

        Dim C As Long
        C = A Mod vMaxLong

        If C = 0 Then
            Return 1
        End If

        Return 0
    End Function

    Private Function fCheckChar(ByVal vCh1 As Char) As Boolean
        Dim vCh As Integer

        '1. Проверяем на допустимые значения символов (не буквы, цифры)
        vCh = Convert.ToInt32(vCh1)
        If (vCh >= 48 And vCh <= 57) Or (vCh >= 65 And vCh <= 90) Then
        Else
            Return False
        End If
        Return True
    End Function


    Public Function IsValidIPAddress(ByVal strIPAddress As String) As Boolean
        On Error GoTo L0

        Dim i As Long
        Dim aryComponents
        Dim Ip_number_component_count As Long
        aryComponents = Split(strIPAddress, ".")

        If IsArray(aryComponents) Then
            For i = LBound(aryComponents) To UBound(aryComponents)
                Ip_number_component_count = Ip_number_component_count + 1
                aryComponents(i) = CByte(aryComponents(i))
            Next i

            IsValidIPAddress = (Ip_number_component_count = 4)
        End If

L0:
    End Function

    Public Function fCheckPort(ByVal vPort As String) As Boolean
        Return fCheckInteger(vPort)
    End Function

    Public Function fCheckInteger(ByVal vInteger As String) As Boolean
        Dim vSymbol As Char
        Dim vNum1 As Integer
        Dim vLenNumZnach As Integer
        Dim vFlagKoef As Integer
        If vInteger Is Nothing Then
            Return False
        End If

        If vInteger = "" Then
            Return False
        End If

        vLenNumZnach = vInteger.Length

        vSymbol = vInteger.Substring(0, 1)

        vFlagKoef = 0
        If vSymbol = "-" Then
            If vLenNumZnach = 1 Then
                Return False
            End If
            vFlagKoef = 1
        End If

        For i As Integer = vFlagKoef To vLenNumZnach - 1
            vSymbol = vInteger.Substring(i, 1)
            vNum1 = Convert.ToInt32(vSymbol)
            If (vNum1 < 48 Or vNum1 > 57) Then
                Return False
            End If
        Next

        Return True
    End Function

    Public Function fCheckOpenPort(ByVal vIP_address_1 As System.Net.IPAddress, ByVal vPort_1 As Integer) As Boolean
        Try
            Dim IP_address As System.Net.IPAddress = vIP_address_1
            Dim Port As Integer = vPort_1
            Dim EndPoint As IPEndPoint = New System.Net.IPEndPoint(IP_address, Port)

            Using socket As System.Net.Sockets.Socket = New System.Net.Sockets.Socket(EndPoint.AddressFamily, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
                socket.Connect(EndPoint)

                Dim bFlag As Boolean = socket.Connected
                socket.Disconnect(False)

                If bFlag Then
                    Return False
                End If
            End Using
        Catch ex As Exception
            Return True
        End Try
        Return False
    End Function

    'Выделение пути к файлу
    'Входные данные:
    'полный путь к файлу
    'Результат работы функции:
    'в случае ошибки возвращает ""
    'при успешном выполнении функции - путь
    '
    Public Function fGetPathFromFullPath(ByVal vFullPath1 As String) As String

        Dim vLen As Integer
        Dim vSymbol As Char
        Dim vPosition As Integer

        If vFullPath1 = "" Then
            Return ""
        End If

        fGetPathFromFullPath = ""
        vLen = vFullPath1.Length

        'Проверка на наличие символа "\"
        vPosition = -1 'номер позиции
        For i As Integer = 0 To vLen - 1
            vSymbol = vFullPath1.Substring(i, 1)
            If vSymbol = "\" Then
                vPosition = i
            End If
        Next

        If vPosition <> -1 Then
            Return vFullPath1.Substring(0, vPosition)
        End If
    End Function

    'Выделение имени файла из полного пути к файлу
    'Входные данные:
    'полный путь к файлу
    'Результат работы функции:
    'в случае ошибки возвращает ""
    'при успешном выполнении функции - имя файла
    '
    Public Function fGetFileNameFromFullPath(ByVal vFullPath1 As String) As String

        Dim vLen As Integer
        Dim vSymbol As Char
        Dim vPosition As Integer

        If vFullPath1 = "" Then
            Return ""
        End If

        fGetFileNameFromFullPath = ""
        vLen = vFullPath1.Length

        'Проверка на наличие символа "\"
        vPosition = -1 'номер позиции
        For i As Integer = 0 To vLen - 1
            vSymbol = vFullPath1.Substring(i, 1)
            If vSymbol = "\" Then
                vPosition = i
            End If
        Next

        If vPosition <> -1 Then
            Return vFullPath1.Substring(vPosition + 1, vLen - 1 - vPosition)
        Else
            Return vFullPath1
        End If
    End Function

    'Сдвиг символов в строке
    'vStr1 - строка, которую необходимо сдвинуть
    'vFlag1 - условие сдвига (по часовой (1), против часовой (2))
    'vQuantity1 - количество сдвигов, > 0
    Public Function fShift_Of_Symbols_In_Line(ByVal vStr1 As String, ByVal vFlag1 As Integer, ByVal vQuantity1 As Integer) As String

        Dim vLenStr1 As Integer
        Dim vSymbol1 As Char
        Dim i1 As Integer

        If vStr1 = "" Then
            Return ""
        End If

        If vFlag1 <> 1 And vFlag1 <> 2 Then
            Return ""
        End If

        vLenStr1 = vStr1.Length

        fShift_Of_Symbols_In_Line = ""

        vQuantity1 = vQuantity1 Mod vLenStr1

        If vQuantity1 <= 0 Then
            fShift_Of_Symbols_In_Line = vStr1
        Else
            'Сдвиг символов
            If vFlag1 = 1 Then
                'По часовой
                For i1 = vLenStr1 - vQuantity1 To vLenStr1 - 1
                    vSymbol1 = vStr1.Substring(i1, 1)
                    fShift_Of_Symbols_In_Line = fShift_Of_Symbols_In_Line + vSymbol1
                Next

                For i1 = 0 To vLenStr1 - 1 - vQuantity1
                    vSymbol1 = vStr1.Substring(i1, 1)
                    fShift_Of_Symbols_In_Line = fShift_Of_Symbols_In_Line + vSymbol1
                Next
            End If

            If vFlag1 = 2 Then
                'Против часовой
                For i1 = vQuantity1 To vLenStr1 - 1
                    vSymbol1 = vStr1.Substring(i1, 1)
                    fShift_Of_Symbols_In_Line = fShift_Of_Symbols_In_Line + vSymbol1
                Next

                For i1 = 0 To vQuantity1 - 1
                    vSymbol1 = vStr1.Substring(i1, 1)
                    fShift_Of_Symbols_In_Line = fShift_Of_Symbols_In_Line + vSymbol1
                Next
            End If

        End If

    End Function

    'Кодировать строку
    Public Function fEncoding(ByVal plainText As String, ByVal password As String) As String
        If plainText = "" Then
            Return ""
        End If

        If password = "" Then
            Return ""
        End If

        Dim TrippleDES As New Simple3Des(password)

        Dim chipherText As String = TrippleDES.EncryptData(plainText)
        Return chipherText

    End Function

    'Декодировать строку
    Public Function fDecoding(ByVal cipherText As String, ByVal password As String) As String
        If cipherText = "" Then
            Return ""
        End If

        If password = "" Then
            Return ""
        End If

        Dim TrippleDES As New Simple3Des(password)
        Dim plainText As String
        Try
            plainText = TrippleDES.DecryptData(cipherText)
        Catch e1 As System.Security.Cryptography.CryptographicException
            Return ""
        End Try

        Return plainText

    End Function

    '5 - fBin_Dec()
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    'Перевод из двоичного представления в десятичное:
    'Вход: 
    '1 компонента - двоичное представление числа, значение - строка, состояющая из 0 и 1, длиной <= 256
    'Выход:
    'Целое число
    'Если на входе ошибка, то функция возвращает 0.
    Public Function fBinToDec(ByVal vBin As String) As System.Numerics.BigInteger
        If vBin = "" Then
            Return 0
        End If
        Dim vSymbol As Char
        Dim vNum As Integer
        Dim vLenNumZnach As Integer
        Dim vFlagKoef As Integer

        vLenNumZnach = vBin.Length
        'Перевод в десятичное число
        Dim vNumZnachDec As System.Numerics.BigInteger
        vNumZnachDec = 0
        For i As Integer = vLenNumZnach - 1 To 0 Step -1
            vSymbol = vBin.Substring(i, 1)
            If vSymbol <> "0" And vSymbol <> "1" Then
                Return 0
            End If
            vNum = Convert.ToInt32(vSymbol.ToString)
            vFlagKoef = vLenNumZnach - 1 - i
            vNumZnachDec += vNum * System.Numerics.BigInteger.Pow(2, vFlagKoef)
        Next

        Return vNumZnachDec

    End Function

    Public Sub fSignal(ByVal vIP As String, ByVal vPort As Integer, ByVal vStr As String)
        Try
            ' Указываем куда мы хотим подсоедениться
            Using PService As TcpClient = New TcpClient(vIP, vPort)

            ' Для чтения и записи используем поточный ввод/вывод
            Dim OutputStream As NetworkStream = PService.GetStream()

            Dim binWriter As New BinaryWriter(OutputStream)

            Dim b() As Byte
            'Пишем в поточный вывод 
            b = System.Text.Encoding.Default.GetBytes(vStr)
            binWriter.Write(b.Length)
            binWriter.Write(b)

            binWriter.Close()
            End Using

        Catch e_1 As Exception
        End Try

    End Sub

End Class

' Класс предназначен для работы с алгоритмом TrippleDES
Public NotInheritable Class Simple3Des
    Private TripleDes As New TripleDESCryptoServiceProvider


    ' Генерация ключей шифрования необходимой длинны
    Private Function TruncateHash( _
    ByVal key As String, _
    ByVal length As Integer) As Byte()

        Dim sha1 As New SHA1CryptoServiceProvider

        ' Хешируем строку ключа
        Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)

        ReDim Preserve hash(length - 1)
        Return hash
    End Function

    ' Инициализация провайдера, ключ шифрования
    Sub New(ByVal key As String)
        ' Получаем ключ
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        ' Вектор инициализации
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    ' Шифрование данных
    Public Function EncryptData(ByVal plaintext As String) As String

        ' Конвертируем строку 
        Dim plaintextBytes() As Byte = _
            System.Text.Encoding.Unicode.GetBytes(plaintext)

        ' Создаем потоки и криптопровайдер
        Dim ms As New System.IO.MemoryStream
        Dim encStream As New CryptoStream(ms, _
            TripleDes.CreateEncryptor(), _
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Передаем строку в CryptoStream
        ' и закрываем поток
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        encStream.FlushFinalBlock()

        ' Преобразуем зашифрованные данные в строку
        Return Convert.ToBase64String(ms.ToArray)
    End Function

    ' Расшифровка строки
    Public Function DecryptData( _
    ByVal encryptedtext As String) As String

        ' Конвертация строки
        Dim encryptedBytes() As Byte = _
            Convert.FromBase64String(encryptedtext)

        ' Создаем потоки и криптопровайдер
        Dim ms As New System.IO.MemoryStream
        Dim decStream As New CryptoStream(ms, _
            TripleDes.CreateDecryptor(), _
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Передаем строку в CryptoStream
        ' Будет возвращена расшифрованная строка
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        decStream.FlushFinalBlock()

        Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
    End Function

End Class

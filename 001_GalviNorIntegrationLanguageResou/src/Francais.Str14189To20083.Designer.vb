Option Strict On
Option Explicit On


'''<summary>
'''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
'''</summary>
Partial Friend Class Francais
    
    Friend Shared ReadOnly Property STR_14189() As String
        Get
            Return ResourceManager.GetString("STR_14189", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1419() As String
        Get
            Return ResourceManager.GetString("STR_1419", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_142() As String
        Get
            Return ResourceManager.GetString("STR_142", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1420() As String
        Get
            Return ResourceManager.GetString("STR_1420", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1421() As String
        Get
            Return ResourceManager.GetString("STR_1421", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1422() As String
        Get
            Return ResourceManager.GetString("STR_1422", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1423() As String
        Get
            Return ResourceManager.GetString("STR_1423", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1424() As String
        Get
            Return ResourceManager.GetString("STR_1424", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1425() As String
        Get
            Return ResourceManager.GetString("STR_1425", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1426() As String
        Get
            Return ResourceManager.GetString("STR_1426", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_143() As String
        Get
            Return ResourceManager.GetString("STR_143", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_144() As String
        Get
            Return ResourceManager.GetString("STR_144", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_145() As String
        Get
            Return ResourceManager.GetString("STR_145", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_146() As String
        Get
            Return ResourceManager.GetString("STR_146", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_147() As String
        Get
            Return ResourceManager.GetString("STR_147", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_148() As String
        Get
            Return ResourceManager.GetString("STR_148", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_149() As String
        Get
            Return ResourceManager.GetString("STR_149", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_150() As String
        Get
            Return ResourceManager.GetString("STR_150", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1500() As String
        Get
            Return ResourceManager.GetString("STR_1500", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1501() As String
        Get
            Return ResourceManager.GetString("STR_1501", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1502() As String
        Get
            Return ResourceManager.GetString("STR_1502", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1503() As String
        Get
            Return ResourceManager.GetString("STR_1503", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1504() As String
        Get
            Return ResourceManager.GetString("STR_1504", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1505() As String
        Get
            Return ResourceManager.GetString("STR_1505", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1506() As String
        Get
            Return ResourceManager.GetString("STR_1506", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1507() As String
        Get
            Return ResourceManager.GetString("STR_1507", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1508() As String
        Get
            Return ResourceManager.GetString("STR_1508", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1509() As String
        Get
            Return ResourceManager.GetString("STR_1509", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_151() As String
        Get
            Return ResourceManager.GetString("STR_151", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1510() As String
        Get
            Return ResourceManager.GetString("STR_1510", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1511() As String
        Get
            Return ResourceManager.GetString("STR_1511", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1512() As String
        Get
            Return ResourceManager.GetString("STR_1512", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1513() As String
        Get
            Return ResourceManager.GetString("STR_1513", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1514() As String
        Get
            Return ResourceManager.GetString("STR_1514", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1515() As String
        Get
            Return ResourceManager.GetString("STR_1515", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1516() As String
        Get
            Return ResourceManager.GetString("STR_1516", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1517() As String
        Get
            Return ResourceManager.GetString("STR_1517", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1518() As String
        Get
            Return ResourceManager.GetString("STR_1518", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1519() As String
        Get
            Return ResourceManager.GetString("STR_1519", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1520() As String
        Get
            Return ResourceManager.GetString("STR_1520", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1521() As String
        Get
            Return ResourceManager.GetString("STR_1521", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1522() As String
        Get
            Return ResourceManager.GetString("STR_1522", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1523() As String
        Get
            Return ResourceManager.GetString("STR_1523", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1600() As String
        Get
            Return ResourceManager.GetString("STR_1600", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1601() As String
        Get
            Return ResourceManager.GetString("STR_1601", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1602() As String
        Get
            Return ResourceManager.GetString("STR_1602", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1603() As String
        Get
            Return ResourceManager.GetString("STR_1603", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1604() As String
        Get
            Return ResourceManager.GetString("STR_1604", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1605() As String
        Get
            Return ResourceManager.GetString("STR_1605", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1606() As String
        Get
            Return ResourceManager.GetString("STR_1606", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1607() As String
        Get
            Return ResourceManager.GetString("STR_1607", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1608() As String
        Get
            Return ResourceManager.GetString("STR_1608", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1609() As String
        Get
            Return ResourceManager.GetString("STR_1609", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1610() As String
        Get
            Return ResourceManager.GetString("STR_1610", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1611() As String
        Get
            Return ResourceManager.GetString("STR_1611", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1612() As String
        Get
            Return ResourceManager.GetString("STR_1612", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1613() As String
        Get
            Return ResourceManager.GetString("STR_1613", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1614() As String
        Get
            Return ResourceManager.GetString("STR_1614", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1615() As String
        Get
            Return ResourceManager.GetString("STR_1615", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1616() As String
        Get
            Return ResourceManager.GetString("STR_1616", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1617() As String
        Get
            Return ResourceManager.GetString("STR_1617", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1618() As String
        Get
            Return ResourceManager.GetString("STR_1618", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1619() As String
        Get
            Return ResourceManager.GetString("STR_1619", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1620() As String
        Get
            Return ResourceManager.GetString("STR_1620", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1621() As String
        Get
            Return ResourceManager.GetString("STR_1621", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1622() As String
        Get
            Return ResourceManager.GetString("STR_1622", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1623() As String
        Get
            Return ResourceManager.GetString("STR_1623", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1624() As String
        Get
            Return ResourceManager.GetString("STR_1624", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1700() As String
        Get
            Return ResourceManager.GetString("STR_1700", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1701() As String
        Get
            Return ResourceManager.GetString("STR_1701", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1702() As String
        Get
            Return ResourceManager.GetString("STR_1702", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1703() As String
        Get
            Return ResourceManager.GetString("STR_1703", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1704() As String
        Get
            Return ResourceManager.GetString("STR_1704", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1705() As String
        Get
            Return ResourceManager.GetString("STR_1705", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1706() As String
        Get
            Return ResourceManager.GetString("STR_1706", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1707() As String
        Get
            Return ResourceManager.GetString("STR_1707", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1708() As String
        Get
            Return ResourceManager.GetString("STR_1708", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1709() As String
        Get
            Return ResourceManager.GetString("STR_1709", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1710() As String
        Get
            Return ResourceManager.GetString("STR_1710", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1711() As String
        Get
            Return ResourceManager.GetString("STR_1711", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1712() As String
        Get
            Return ResourceManager.GetString("STR_1712", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1713() As String
        Get
            Return ResourceManager.GetString("STR_1713", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1714() As String
        Get
            Return ResourceManager.GetString("STR_1714", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1715() As String
        Get
            Return ResourceManager.GetString("STR_1715", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1716() As String
        Get
            Return ResourceManager.GetString("STR_1716", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1717() As String
        Get
            Return ResourceManager.GetString("STR_1717", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1718() As String
        Get
            Return ResourceManager.GetString("STR_1718", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1719() As String
        Get
            Return ResourceManager.GetString("STR_1719", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1800() As String
        Get
            Return ResourceManager.GetString("STR_1800", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1801() As String
        Get
            Return ResourceManager.GetString("STR_1801", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1802() As String
        Get
            Return ResourceManager.GetString("STR_1802", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1803() As String
        Get
            Return ResourceManager.GetString("STR_1803", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1804() As String
        Get
            Return ResourceManager.GetString("STR_1804", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1805() As String
        Get
            Return ResourceManager.GetString("STR_1805", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1900() As String
        Get
            Return ResourceManager.GetString("STR_1900", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1901() As String
        Get
            Return ResourceManager.GetString("STR_1901", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1902() As String
        Get
            Return ResourceManager.GetString("STR_1902", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1903() As String
        Get
            Return ResourceManager.GetString("STR_1903", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1904() As String
        Get
            Return ResourceManager.GetString("STR_1904", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1905() As String
        Get
            Return ResourceManager.GetString("STR_1905", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1906() As String
        Get
            Return ResourceManager.GetString("STR_1906", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1907() As String
        Get
            Return ResourceManager.GetString("STR_1907", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1908() As String
        Get
            Return ResourceManager.GetString("STR_1908", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1909() As String
        Get
            Return ResourceManager.GetString("STR_1909", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1910() As String
        Get
            Return ResourceManager.GetString("STR_1910", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1911() As String
        Get
            Return ResourceManager.GetString("STR_1911", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1912() As String
        Get
            Return ResourceManager.GetString("STR_1912", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1913() As String
        Get
            Return ResourceManager.GetString("STR_1913", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1914() As String
        Get
            Return ResourceManager.GetString("STR_1914", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1915() As String
        Get
            Return ResourceManager.GetString("STR_1915", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1916() As String
        Get
            Return ResourceManager.GetString("STR_1916", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1917() As String
        Get
            Return ResourceManager.GetString("STR_1917", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1918() As String
        Get
            Return ResourceManager.GetString("STR_1918", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1919() As String
        Get
            Return ResourceManager.GetString("STR_1919", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1920() As String
        Get
            Return ResourceManager.GetString("STR_1920", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1921() As String
        Get
            Return ResourceManager.GetString("STR_1921", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1922() As String
        Get
            Return ResourceManager.GetString("STR_1922", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1923() As String
        Get
            Return ResourceManager.GetString("STR_1923", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1924() As String
        Get
            Return ResourceManager.GetString("STR_1924", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1925() As String
        Get
            Return ResourceManager.GetString("STR_1925", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1926() As String
        Get
            Return ResourceManager.GetString("STR_1926", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1927() As String
        Get
            Return ResourceManager.GetString("STR_1927", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1928() As String
        Get
            Return ResourceManager.GetString("STR_1928", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1929() As String
        Get
            Return ResourceManager.GetString("STR_1929", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1930() As String
        Get
            Return ResourceManager.GetString("STR_1930", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1931() As String
        Get
            Return ResourceManager.GetString("STR_1931", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1932() As String
        Get
            Return ResourceManager.GetString("STR_1932", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1933() As String
        Get
            Return ResourceManager.GetString("STR_1933", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1934() As String
        Get
            Return ResourceManager.GetString("STR_1934", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1935() As String
        Get
            Return ResourceManager.GetString("STR_1935", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1936() As String
        Get
            Return ResourceManager.GetString("STR_1936", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1937() As String
        Get
            Return ResourceManager.GetString("STR_1937", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1938() As String
        Get
            Return ResourceManager.GetString("STR_1938", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1939() As String
        Get
            Return ResourceManager.GetString("STR_1939", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1940() As String
        Get
            Return ResourceManager.GetString("STR_1940", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1941() As String
        Get
            Return ResourceManager.GetString("STR_1941", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1942() As String
        Get
            Return ResourceManager.GetString("STR_1942", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1943() As String
        Get
            Return ResourceManager.GetString("STR_1943", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1944() As String
        Get
            Return ResourceManager.GetString("STR_1944", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1945() As String
        Get
            Return ResourceManager.GetString("STR_1945", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1946() As String
        Get
            Return ResourceManager.GetString("STR_1946", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1947() As String
        Get
            Return ResourceManager.GetString("STR_1947", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1948() As String
        Get
            Return ResourceManager.GetString("STR_1948", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1949() As String
        Get
            Return ResourceManager.GetString("STR_1949", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1950() As String
        Get
            Return ResourceManager.GetString("STR_1950", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1951() As String
        Get
            Return ResourceManager.GetString("STR_1951", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1952() As String
        Get
            Return ResourceManager.GetString("STR_1952", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1953() As String
        Get
            Return ResourceManager.GetString("STR_1953", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1954() As String
        Get
            Return ResourceManager.GetString("STR_1954", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1955() As String
        Get
            Return ResourceManager.GetString("STR_1955", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1956() As String
        Get
            Return ResourceManager.GetString("STR_1956", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1957() As String
        Get
            Return ResourceManager.GetString("STR_1957", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1958() As String
        Get
            Return ResourceManager.GetString("STR_1958", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1959() As String
        Get
            Return ResourceManager.GetString("STR_1959", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1960() As String
        Get
            Return ResourceManager.GetString("STR_1960", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1961() As String
        Get
            Return ResourceManager.GetString("STR_1961", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1962() As String
        Get
            Return ResourceManager.GetString("STR_1962", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1963() As String
        Get
            Return ResourceManager.GetString("STR_1963", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1964() As String
        Get
            Return ResourceManager.GetString("STR_1964", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1965() As String
        Get
            Return ResourceManager.GetString("STR_1965", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1966() As String
        Get
            Return ResourceManager.GetString("STR_1966", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1967() As String
        Get
            Return ResourceManager.GetString("STR_1967", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1968() As String
        Get
            Return ResourceManager.GetString("STR_1968", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1969() As String
        Get
            Return ResourceManager.GetString("STR_1969", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1970() As String
        Get
            Return ResourceManager.GetString("STR_1970", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1971() As String
        Get
            Return ResourceManager.GetString("STR_1971", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1972() As String
        Get
            Return ResourceManager.GetString("STR_1972", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1973() As String
        Get
            Return ResourceManager.GetString("STR_1973", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1974() As String
        Get
            Return ResourceManager.GetString("STR_1974", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1975() As String
        Get
            Return ResourceManager.GetString("STR_1975", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_2000() As String
        Get
            Return ResourceManager.GetString("STR_2000", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20000() As String
        Get
            Return ResourceManager.GetString("STR_20000", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20001() As String
        Get
            Return ResourceManager.GetString("STR_20001", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20002() As String
        Get
            Return ResourceManager.GetString("STR_20002", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20003() As String
        Get
            Return ResourceManager.GetString("STR_20003", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20004() As String
        Get
            Return ResourceManager.GetString("STR_20004", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20005() As String
        Get
            Return ResourceManager.GetString("STR_20005", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20006() As String
        Get
            Return ResourceManager.GetString("STR_20006", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20007() As String
        Get
            Return ResourceManager.GetString("STR_20007", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20008() As String
        Get
            Return ResourceManager.GetString("STR_20008", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20009() As String
        Get
            Return ResourceManager.GetString("STR_20009", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_2001() As String
        Get
            Return ResourceManager.GetString("STR_2001", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20010() As String
        Get
            Return ResourceManager.GetString("STR_20010", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20011() As String
        Get
            Return ResourceManager.GetString("STR_20011", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20012() As String
        Get
            Return ResourceManager.GetString("STR_20012", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20013() As String
        Get
            Return ResourceManager.GetString("STR_20013", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20014() As String
        Get
            Return ResourceManager.GetString("STR_20014", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20015() As String
        Get
            Return ResourceManager.GetString("STR_20015", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20016() As String
        Get
            Return ResourceManager.GetString("STR_20016", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20017() As String
        Get
            Return ResourceManager.GetString("STR_20017", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20018() As String
        Get
            Return ResourceManager.GetString("STR_20018", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20019() As String
        Get
            Return ResourceManager.GetString("STR_20019", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_2002() As String
        Get
            Return ResourceManager.GetString("STR_2002", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20020() As String
        Get
            Return ResourceManager.GetString("STR_20020", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20021() As String
        Get
            Return ResourceManager.GetString("STR_20021", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20022() As String
        Get
            Return ResourceManager.GetString("STR_20022", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20023() As String
        Get
            Return ResourceManager.GetString("STR_20023", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20024() As String
        Get
            Return ResourceManager.GetString("STR_20024", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20025() As String
        Get
            Return ResourceManager.GetString("STR_20025", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20026() As String
        Get
            Return ResourceManager.GetString("STR_20026", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20027() As String
        Get
            Return ResourceManager.GetString("STR_20027", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20028() As String
        Get
            Return ResourceManager.GetString("STR_20028", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20029() As String
        Get
            Return ResourceManager.GetString("STR_20029", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_2003() As String
        Get
            Return ResourceManager.GetString("STR_2003", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20030() As String
        Get
            Return ResourceManager.GetString("STR_20030", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20031() As String
        Get
            Return ResourceManager.GetString("STR_20031", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20032() As String
        Get
            Return ResourceManager.GetString("STR_20032", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20033() As String
        Get
            Return ResourceManager.GetString("STR_20033", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20034() As String
        Get
            Return ResourceManager.GetString("STR_20034", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20035() As String
        Get
            Return ResourceManager.GetString("STR_20035", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20036() As String
        Get
            Return ResourceManager.GetString("STR_20036", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20037() As String
        Get
            Return ResourceManager.GetString("STR_20037", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20038() As String
        Get
            Return ResourceManager.GetString("STR_20038", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20039() As String
        Get
            Return ResourceManager.GetString("STR_20039", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_2004() As String
        Get
            Return ResourceManager.GetString("STR_2004", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20040() As String
        Get
            Return ResourceManager.GetString("STR_20040", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20041() As String
        Get
            Return ResourceManager.GetString("STR_20041", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20042() As String
        Get
            Return ResourceManager.GetString("STR_20042", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20043() As String
        Get
            Return ResourceManager.GetString("STR_20043", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20044() As String
        Get
            Return ResourceManager.GetString("STR_20044", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20045() As String
        Get
            Return ResourceManager.GetString("STR_20045", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20046() As String
        Get
            Return ResourceManager.GetString("STR_20046", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20047() As String
        Get
            Return ResourceManager.GetString("STR_20047", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20048() As String
        Get
            Return ResourceManager.GetString("STR_20048", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20049() As String
        Get
            Return ResourceManager.GetString("STR_20049", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_2005() As String
        Get
            Return ResourceManager.GetString("STR_2005", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20050() As String
        Get
            Return ResourceManager.GetString("STR_20050", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20051() As String
        Get
            Return ResourceManager.GetString("STR_20051", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20052() As String
        Get
            Return ResourceManager.GetString("STR_20052", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20053() As String
        Get
            Return ResourceManager.GetString("STR_20053", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20054() As String
        Get
            Return ResourceManager.GetString("STR_20054", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20055() As String
        Get
            Return ResourceManager.GetString("STR_20055", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20056() As String
        Get
            Return ResourceManager.GetString("STR_20056", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20057() As String
        Get
            Return ResourceManager.GetString("STR_20057", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20058() As String
        Get
            Return ResourceManager.GetString("STR_20058", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20059() As String
        Get
            Return ResourceManager.GetString("STR_20059", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_2006() As String
        Get
            Return ResourceManager.GetString("STR_2006", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20060() As String
        Get
            Return ResourceManager.GetString("STR_20060", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20061() As String
        Get
            Return ResourceManager.GetString("STR_20061", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20062() As String
        Get
            Return ResourceManager.GetString("STR_20062", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20063() As String
        Get
            Return ResourceManager.GetString("STR_20063", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20064() As String
        Get
            Return ResourceManager.GetString("STR_20064", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20065() As String
        Get
            Return ResourceManager.GetString("STR_20065", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20066() As String
        Get
            Return ResourceManager.GetString("STR_20066", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20067() As String
        Get
            Return ResourceManager.GetString("STR_20067", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20068() As String
        Get
            Return ResourceManager.GetString("STR_20068", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20069() As String
        Get
            Return ResourceManager.GetString("STR_20069", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_2007() As String
        Get
            Return ResourceManager.GetString("STR_2007", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20070() As String
        Get
            Return ResourceManager.GetString("STR_20070", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20071() As String
        Get
            Return ResourceManager.GetString("STR_20071", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20072() As String
        Get
            Return ResourceManager.GetString("STR_20072", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20073() As String
        Get
            Return ResourceManager.GetString("STR_20073", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20074() As String
        Get
            Return ResourceManager.GetString("STR_20074", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20075() As String
        Get
            Return ResourceManager.GetString("STR_20075", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20076() As String
        Get
            Return ResourceManager.GetString("STR_20076", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20077() As String
        Get
            Return ResourceManager.GetString("STR_20077", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20078() As String
        Get
            Return ResourceManager.GetString("STR_20078", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20079() As String
        Get
            Return ResourceManager.GetString("STR_20079", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_2008() As String
        Get
            Return ResourceManager.GetString("STR_2008", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20080() As String
        Get
            Return ResourceManager.GetString("STR_20080", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20081() As String
        Get
            Return ResourceManager.GetString("STR_20081", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20082() As String
        Get
            Return ResourceManager.GetString("STR_20082", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_20083() As String
        Get
            Return ResourceManager.GetString("STR_20083", resourceCulture)
        End Get
    End Property
End Class

' Fills the form's key-field catalog with a fixed set of classKeyField entries, one per field code
' from K0001 to K8613. Each entry's display text is looked up through gRM.GetString, using the
' entry's own code as the resource key. Every other constructor argument is a literal, so the
' catalog only changes when this code is edited. The other parts of frmKFieldSetup that read
' supportedKeyFieldList see only what the latest call built. The list also depends on gRM having
' been set before the call.
Imports PcdWeldetro_ObjectLibrary

Partial Public Class frmKFieldSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the list in the order written, and the codes are in ascending order with none
    ''' repeated, so a search by code finds at most one entry. The second argument is always an
    ''' empty string. The third argument holds a K4xxx code for only six entries: K0005, K0007,
    ''' K0008, K0010, K0011 and K0012. A new code needs a matching gRM resource entry, because its
    ''' text is fetched by that code. Constructor arguments are positional, so a new line must keep
    ''' the same ten-argument order as its neighbours.
    ''' </summary>
    Private Sub InitializeSupportedKeyFieldList()
        ' Clearing first makes the method a rebuild rather than an append: calling it again leaves
        ' one copy of each entry instead of two. For the literal arguments that follow, the
        ' existing lines keep a fixed pairing between the type code and the seventh argument. "I5"
        ' pairs with "5", "I10" with "10", "I3" with "3", "F" with "22" and "S" with "---", while
        ' "AN" and "D" entries carry varying lengths, for example "255" for K0009 or "40" for
        ' K2411. The eighth argument is "WELDETRO_CFG" for every code from K1005 onward except
        ' K2008, K2030 and K2031, which use "SYST".
        supportedKeyFieldList.Clear()
        'K0001          PCD Stamp
        supportedKeyFieldList.Add(New classKeyField("K0001", "", "", gRM.GetString("K0001"), "F", True, "22", "PCD_DIM", False, True))
        'K0002          Configuration Type
        supportedKeyFieldList.Add(New classKeyField("K0002", "", "", gRM.GetString("K0002"), "I5", True, "5", "PCD_DIM", False, True))
        'K0004          Start of part program
        supportedKeyFieldList.Add(New classKeyField("K0004", "", "", gRM.GetString("K0004"), "D", True, "---", "SYST", False, True))
        'K0005          Number of characteristics
        supportedKeyFieldList.Add(New classKeyField("K0005", "", "K4220", gRM.GetString("K0005"), "S", False, "---", "UI_1", False, False))
        'K0006          Reference   
        supportedKeyFieldList.Add(New classKeyField("K0006", "", "", gRM.GetString("K0006"), "AN", False, "14", "UI_1", False, False))
        'K0007            Name    
        supportedKeyFieldList.Add(New classKeyField("K0007", "", "K4250", gRM.GetString("K0007"), "I10", False, "10", "UI_1", False, False))
        'K0008            No.        
        supportedKeyFieldList.Add(New classKeyField("K0008", "", "K4090", gRM.GetString("K0008"), "I10", False, "10", "UI_1", False, False))
        'K0009           Subgroup number    
        supportedKeyFieldList.Add(New classKeyField("K0009", "", "", gRM.GetString("K0009"), "AN", False, "255", "UI_1", False, False))
        'K0010            Service characteristic number   
        supportedKeyFieldList.Add(New classKeyField("K0010", "", "K4060", gRM.GetString("K0010"), "I10", False, "10", "UI_1", False, False))
        'K0011            Characteristic Type   
        supportedKeyFieldList.Add(New classKeyField("K0011", "", "K4240", gRM.GetString("K0011"), "S", False, "---", "UI_1", False, False))
        'K0012            Characteristic No.       
        supportedKeyFieldList.Add(New classKeyField("K0012", "", "K4070", gRM.GetString("K0012"), "I10", False, "10", "UI_1", False, False))
        'K0013            Multiple measured values  
        supportedKeyFieldList.Add(New classKeyField("K0013", "", "", gRM.GetString("K0013"), "I5", False, "5", "UI_1", False, False))
        'K0014           Unit
        supportedKeyFieldList.Add(New classKeyField("K0014", "", "", gRM.GetString("K0014"), "AN", False, "40", "UI_1", False, False))
        'K0015           Number Of Characteristics In Collective Meas. 
        supportedKeyFieldList.Add(New classKeyField("K0015", "", "", gRM.GetString("K0015"), "I5", False, "5", "UI_2", True, False))
        'K0016           Reserved
        supportedKeyFieldList.Add(New classKeyField("K0016", "", "", gRM.GetString("K0016"), "AN", False, "30", "UI_1", False, False))
        'K0017           Reserved
        supportedKeyFieldList.Add(New classKeyField("K0017", "", "", gRM.GetString("K0017"), "AN", False, "30", "UI_1", False, False))
        'K0020           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0020", "", "", gRM.GetString("K0020"), "I5", False, "5", "UI_1", False, False))
        'K0021           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0021", "", "", gRM.GetString("K0021"), "I5", False, "5", "UI_1", False, False))
        'K0053           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0053", "", "", gRM.GetString("K0053"), "AN", False, "20", "UI_1", False, False))
        'K0054           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0054", "", "", gRM.GetString("K0054"), "AN", False, "30", "UI_1", False, False))
        'K0055           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0055", "", "", gRM.GetString("K0055"), "AN", False, "30", "UI_1", False, False))
        'K0056           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0056", "", "", gRM.GetString("K0056"), "AN", False, "30", "UI_1", False, False))
        'K0057           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0057", "", "", gRM.GetString("K0057"), "AN", False, "30", "UI_1", False, False))
        'K0058           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0058", "", "", gRM.GetString("K0058"), "AN", False, "30", "UI_1", False, False))
        'K0059           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0059", "", "", gRM.GetString("K0059"), "AN", False, "30", "UI_1", False, False))
        'K0060           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0060", "", "", gRM.GetString("K0060"), "AN", False, "30", "UI_1", False, False))
        'K0061           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0061", "", "", gRM.GetString("K0061"), "I10", False, "10", "UI_1", False, False))
        'K0062           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0062", "", "", gRM.GetString("K0062"), "I10", False, "10", "UI_1", False, False))
        'K0063           User keyfield
        supportedKeyFieldList.Add(New classKeyField("K0063", "", "", gRM.GetString("K0063"), "I10", False, "10", "UI_1", False, False))
        '******************************************************************************'
        'K0100          Number of measured Values 
        supportedKeyFieldList.Add(New classKeyField("K0100", "", "", gRM.GetString("K0100"), "I5", True, "5", "SYST", False, True))
        'K1001          Customer 
        supportedKeyFieldList.Add(New classKeyField("K1001", "", "", gRM.GetString("K1001"), "AN", False, "30", "PCD_HEADER", False, True))
        'K1002          Plant
        supportedKeyFieldList.Add(New classKeyField("K1002", "", "", gRM.GetString("K1002"), "AN", False, "80", "PCD_HEADER", False, True))
        'K1003          Measuring instrument
        supportedKeyFieldList.Add(New classKeyField("K1003", "", "", gRM.GetString("K1003"), "AN", False, "20", "TRACE", False, False))
        'K1004          Identifier Of Part 
        supportedKeyFieldList.Add(New classKeyField("K1004", "", "", gRM.GetString("K1004"), "AN", False, "20", "PCD_HEADER", False, True))
        'K1005          Additional text field 
        supportedKeyFieldList.Add(New classKeyField("K1005", "", "", gRM.GetString("K1005"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1007          Output to file
        supportedKeyFieldList.Add(New classKeyField("K1007", "", "", gRM.GetString("K1007"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K1022          Location of measurement
        supportedKeyFieldList.Add(New classKeyField("K1022", "", "", gRM.GetString("K1022"), "AN", False, "80", "WELDETRO_CFG", False, False))
        'K1041          Part name      
        supportedKeyFieldList.Add(New classKeyField("K1041", "", "", gRM.GetString("K1041"), "AN", False, "30", "WELDETRO_CFG", False, False))
        'K1042          Measurement device      
        supportedKeyFieldList.Add(New classKeyField("K1042", "", "", gRM.GetString("K1042"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K1053          Operator name      
        supportedKeyFieldList.Add(New classKeyField("K1053", "", "", gRM.GetString("K1053"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1072          User customer field  
        supportedKeyFieldList.Add(New classKeyField("K1072", "", "", gRM.GetString("K1072"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1081          Serno VDA6.4      
        supportedKeyFieldList.Add(New classKeyField("K1081", "", "", gRM.GetString("K1081"), "AN", False, "24", "WELDETRO_CFG", False, False))
        'K1082          Control plan      
        supportedKeyFieldList.Add(New classKeyField("K1082", "", "", gRM.GetString("K1082"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1083          ZE Serno
        supportedKeyFieldList.Add(New classKeyField("K1083", "", "", gRM.GetString("K1083"), "I5", False, "5", "WELDETRO_CFG", False, False))
        'K1085          Raw material customer
        supportedKeyFieldList.Add(New classKeyField("K1085", "", "", gRM.GetString("K1085"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1086          Raw material supplier
        supportedKeyFieldList.Add(New classKeyField("K1086", "", "", gRM.GetString("K1086"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1087          Raw material cast number
        supportedKeyFieldList.Add(New classKeyField("K1087", "", "", gRM.GetString("K1087"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1100          Manufacturing    
        supportedKeyFieldList.Add(New classKeyField("K1100", "", "", gRM.GetString("K1100"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1101          Special dataset1    
        supportedKeyFieldList.Add(New classKeyField("K1101", "", "", gRM.GetString("K1101"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1102          Special dataset2    
        supportedKeyFieldList.Add(New classKeyField("K1102", "", "", gRM.GetString("K1102"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1103          Special dataset3    
        supportedKeyFieldList.Add(New classKeyField("K1103", "", "", gRM.GetString("K1103"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1110          Measurement version
        supportedKeyFieldList.Add(New classKeyField("K1110", "", "", gRM.GetString("K1110"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K1201          Alternate key for drawing AIAG      
        supportedKeyFieldList.Add(New classKeyField("K1201", "", "", gRM.GetString("K1201"), "AN", False, "24", "WELDETRO_CFG", False, False))
        'K1202          Drawing change index          
        supportedKeyFieldList.Add(New classKeyField("K1202", "", "", gRM.GetString("K1202"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1203          Reference material (drawing)          
        supportedKeyFieldList.Add(New classKeyField("K1203", "", "", gRM.GetString("K1203"), "AN", False, "80", "WELDETRO_CFG", False, False))
        'K1206          Document version          
        supportedKeyFieldList.Add(New classKeyField("K1206", "", "", gRM.GetString("K1206"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1209          Organization at supplier    
        supportedKeyFieldList.Add(New classKeyField("K1209", "", "", gRM.GetString("K1209"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K1231          Optional key for drawing AIAG      
        supportedKeyFieldList.Add(New classKeyField("K1231", "", "", gRM.GetString("K1231"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K1232          Optional key for drawing AIAG      
        supportedKeyFieldList.Add(New classKeyField("K1232", "", "", gRM.GetString("K1232"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K1303          Defect
        supportedKeyFieldList.Add(New classKeyField("K1303", "", "", gRM.GetString("K1303"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1343          Theoretical production day   
        supportedKeyFieldList.Add(New classKeyField("K1343", "", "", gRM.GetString("K1343"), "D", False, "20", "WELDETRO_CFG", False, False))
        'K1344          Shift time 
        supportedKeyFieldList.Add(New classKeyField("K1344", "", "", gRM.GetString("K1344"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K1802            Mixed Date
        supportedKeyFieldList.Add(New classKeyField("K1802", "", "", gRM.GetString("K1802"), "AN", False, "255", "WELDETRO_CFG", False, False))
        'K1900          Description text of operator
        supportedKeyFieldList.Add(New classKeyField("K1900", "", "", gRM.GetString("K1900"), "AN", False, "255", "WELDETRO_CFG", False, True))
        'K2001          Customer abbreviation  
        supportedKeyFieldList.Add(New classKeyField("K2001", "", "", gRM.GetString("K2001"), "AN", False, "20", "WELDETRO_CFG", False, True))
        'K2002          Receiver 
        supportedKeyFieldList.Add(New classKeyField("K2002", "", "", gRM.GetString("K2002"), "AN", False, "80", "WELDETRO_CFG", False, True))
        'K2003          SQS      
        supportedKeyFieldList.Add(New classKeyField("K2003", "", "", gRM.GetString("K2003"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K2004          Material number 
        supportedKeyFieldList.Add(New classKeyField("K2004", "", "", gRM.GetString("K2004"), "I5", False, "5", "WELDETRO_CFG", True, True))
        'K2005          Article No.   
        supportedKeyFieldList.Add(New classKeyField("K2005", "", "", gRM.GetString("K2005"), "I5", False, "5", "WELDETRO_CFG", True, True))
        'K2006          Work Order        
        supportedKeyFieldList.Add(New classKeyField("K2006", "", "", gRM.GetString("K2006"), "I5", False, "5", "WELDETRO_CFG", True, True))
        'K2007          Inspection Op. 
        supportedKeyFieldList.Add(New classKeyField("K2007", "", "", gRM.GetString("K2007"), "I5", False, "5", "WELDETRO_CFG", True, False))
        'K2008          Serial number    
        supportedKeyFieldList.Add(New classKeyField("K2008", "", "", gRM.GetString("K2008"), "I5", False, "5", "SYST", True, True))
        'K2009          Operation    
        supportedKeyFieldList.Add(New classKeyField("K2009", "", "", gRM.GetString("K2009"), "I5", False, "5", "WELDETRO_CFG", True, True))
        'K2015          Day          
        supportedKeyFieldList.Add(New classKeyField("K2015", "", "", gRM.GetString("K2015"), "I3", False, "3", "WELDETRO_CFG", True, False))
        'K2016          Shift    
        supportedKeyFieldList.Add(New classKeyField("K2016", "", "", gRM.GetString("K2016"), "I3", False, "3", "WELDETRO_CFG", True, False))
        'K2022          Measurement machine 
        supportedKeyFieldList.Add(New classKeyField("K2022", "", "", gRM.GetString("K2022"), "I5", False, "5", "WELDETRO_CFG", False, True))
        'K2030          Field service code      
        supportedKeyFieldList.Add(New classKeyField("K2030", "", "", gRM.GetString("K2030"), "I5", False, "5", "SYST", False, True))
        'K2031          Tolerance key     
        supportedKeyFieldList.Add(New classKeyField("K2031", "", "", gRM.GetString("K2031"), "I5", False, "5", "SYST", False, True))
        'K2043          Measurement System
        supportedKeyFieldList.Add(New classKeyField("K2043", "", "", gRM.GetString("K2043"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K2060            CAD Work Order  
        supportedKeyFieldList.Add(New classKeyField("K2060", "", "", gRM.GetString("K2060"), "I5", False, "5", "WELDETRO_CFG", False, False))
        'K2061            Dimension Work Order  
        supportedKeyFieldList.Add(New classKeyField("K2061", "", "", gRM.GetString("K2061"), "I5", False, "5", "WELDETRO_CFG", False, False))
        'K2092          Last calibration date 
        supportedKeyFieldList.Add(New classKeyField("K2092", "", "", gRM.GetString("K2092"), "AN", False, "50", "WELDETRO_CFG", False, False))
        'K2093            DFQ change  
        supportedKeyFieldList.Add(New classKeyField("K2093", "", "", gRM.GetString("K2093"), "AN", False, "80", "WELDETRO_CFG", False, False))
        'K2100          Part name       
        supportedKeyFieldList.Add(New classKeyField("K2100", "", "", gRM.GetString("K2100"), "F", True, "22", "WELDETRO_CFG", False, False))
        'K2101          Article number  
        supportedKeyFieldList.Add(New classKeyField("K2101", "", "", gRM.GetString("K2101"), "F", True, "22", "WELDETRO_CFG", False, True))
        'K2110          Service code    
        supportedKeyFieldList.Add(New classKeyField("K2110", "", "", gRM.GetString("K2110"), "F", True, "22", "WELDETRO_CFG", False, True))
        'K2111          Tolerance key   
        supportedKeyFieldList.Add(New classKeyField("K2111", "", "", gRM.GetString("K2111"), "F", True, "22", "WELDETRO_CFG", False, True))
        'K2112          Material number      
        supportedKeyFieldList.Add(New classKeyField("K2112", "", "", gRM.GetString("K2112"), "F", True, "22", "WELDETRO_CFG", False, True))
        'K2113          Referece/ Master material    
        supportedKeyFieldList.Add(New classKeyField("K2113", "", "", gRM.GetString("K2113"), "F", True, "22", "WELDETRO_CFG", False, True))
        'K2114          Location (drawing)    
        supportedKeyFieldList.Add(New classKeyField("K2114", "", "", gRM.GetString("K2114"), "F", True, "22", "WELDETRO_CFG", False, False))
        'K2115          Date of last drawing change   
        supportedKeyFieldList.Add(New classKeyField("K2115", "", "", gRM.GetString("K2115"), "F", True, "22", "WELDETRO_CFG", False, False))
        'K2120          Month   
        supportedKeyFieldList.Add(New classKeyField("K2120", "", "", gRM.GetString("K2120"), "I3", False, "3", "WELDETRO_CFG", True, True))
        'K2121          Year
        supportedKeyFieldList.Add(New classKeyField("K2121", "", "", gRM.GetString("K2121"), "I3", False, "3", "WELDETRO_CFG", True, True))
        'K2130          Reference fstu
        supportedKeyFieldList.Add(New classKeyField("K2130", "", "", gRM.GetString("K2130"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K2131          Location of allocated processing
        supportedKeyFieldList.Add(New classKeyField("K2131", "", "", gRM.GetString("K2131"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K2142
        supportedKeyFieldList.Add(New classKeyField("K2142", "", "", gRM.GetString("K2142"), "AN", False, "20", "WELDETRO_CFG", False, True))
        'K2202            number of shift days          
        supportedKeyFieldList.Add(New classKeyField("K2202", "", "", gRM.GetString("K2202"), "I3", False, "3", "WELDETRO_CFG", False, True))
        'K2205            Operator no
        supportedKeyFieldList.Add(New classKeyField("K2205", "", "", gRM.GetString("K2205"), "I5", False, "5", "WELDETRO_CFG", False, True))
        'K2211          Operator             
        supportedKeyFieldList.Add(New classKeyField("K2211", "", "", gRM.GetString("K2211"), "AN", False, "40", "WELDETRO_CFG", False, True))
        'K2212          Inspector             
        supportedKeyFieldList.Add(New classKeyField("K2212", "", "", gRM.GetString("K2212"), "AN", False, "40", "WELDETRO_CFG", False, True))
        'K2213          Date/time of measurement
        supportedKeyFieldList.Add(New classKeyField("K2213", "", "", gRM.GetString("K2213"), "F", False, "22", "WELDETRO_CFG", False, True))
        'K2220          Production location     
        supportedKeyFieldList.Add(New classKeyField("K2220", "", "", gRM.GetString("K2220"), "I5", False, "5", "WELDETRO_CFG", False, True))
        'K2221          Plant    
        supportedKeyFieldList.Add(New classKeyField("K2221", "", "", gRM.GetString("K2221"), "I5", False, "5", "WELDETRO_CFG", False, True))
        'K2222          Delivery plant               
        supportedKeyFieldList.Add(New classKeyField("K2222", "", "", gRM.GetString("K2222"), "I5", False, "5", "WELDETRO_CFG", False, True))
        'K2281          Time Zone      
        supportedKeyFieldList.Add(New classKeyField("K2281", "", "", gRM.GetString("K2281"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K2301          Customer material no.
        supportedKeyFieldList.Add(New classKeyField("K2301", "", "", gRM.GetString("K2301"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K2302          Customer drawing no.
        supportedKeyFieldList.Add(New classKeyField("K2302", "", "", gRM.GetString("K2302"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K2303          Customer part name
        supportedKeyFieldList.Add(New classKeyField("K2303", "", "", gRM.GetString("K2303"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K2311          Customer text
        supportedKeyFieldList.Add(New classKeyField("K2311", "", "", gRM.GetString("K2311"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K2312          Customer Reserve
        supportedKeyFieldList.Add(New classKeyField("K2312", "", "", gRM.GetString("K2312"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K2320          Customer order no.
        supportedKeyFieldList.Add(New classKeyField("K2320", "", "", gRM.GetString("K2320"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K2401          Part number            
        supportedKeyFieldList.Add(New classKeyField("K2401", "", "", gRM.GetString("K2401"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K2402          Drawing index          
        supportedKeyFieldList.Add(New classKeyField("K2402", "", "", gRM.GetString("K2402"), "AN", False, "80", "WELDETRO_CFG", False, False))
        'K2403          Part name          
        supportedKeyFieldList.Add(New classKeyField("K2403", "", "", gRM.GetString("K2403"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K2404          Date of last drawing change          
        supportedKeyFieldList.Add(New classKeyField("K2404", "", "", gRM.GetString("K2404"), "F", False, "22", "WELDETRO_CFG", False, True))
        'K2406          Number of gages          
        supportedKeyFieldList.Add(New classKeyField("K2406", "", "", gRM.GetString("K2406"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K2407          Measurement device          
        supportedKeyFieldList.Add(New classKeyField("K2407", "", "", gRM.GetString("K2407"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K2408          Measuring technology
        supportedKeyFieldList.Add(New classKeyField("K2408", "", "", gRM.GetString("K2408"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K2409          Measurement                   
        supportedKeyFieldList.Add(New classKeyField("K2409", "", "", gRM.GetString("K2409"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K2410          Inspection place            
        supportedKeyFieldList.Add(New classKeyField("K2410", "", "", gRM.GetString("K2410"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K2411          Date
        supportedKeyFieldList.Add(New classKeyField("K2411", "", "", gRM.GetString("K2411"), "D", False, "40", "WELDETRO_CFG", False, False))
        'K2415          Plant
        supportedKeyFieldList.Add(New classKeyField("K2415", "", "", gRM.GetString("K2415"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K2440          Manufacturer
        supportedKeyFieldList.Add(New classKeyField("K2440", "", "", gRM.GetString("K2440"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K2505          Consignor
        supportedKeyFieldList.Add(New classKeyField("K2505", "", "", gRM.GetString("K2505"), "AN", False, "20", "WELDETRO_CFG", False, False))
        'K2506          Shift
        supportedKeyFieldList.Add(New classKeyField("K2506", "", "", gRM.GetString("K2506"), "I3", False, "3", "WELDETRO_CFG", False, False))
        'K2630          Flash temperature 
        supportedKeyFieldList.Add(New classKeyField("K2630", "", "", gRM.GetString("K2630"), "F", False, "22", "WELDETRO_CFG", False, True))
        'K2900          Workbasket  
        supportedKeyFieldList.Add(New classKeyField("K2900", "", "", gRM.GetString("K2900"), "AN", False, "255", "WELDETRO_CFG", False, True))

        'K5001          Delete mark
        supportedKeyFieldList.Add(New classKeyField("K5001", "", "", gRM.GetString("K5001"), "AN", False, "30", "WELDETRO_CFG", False, False))
        'K5002          Reason for deletion
        supportedKeyFieldList.Add(New classKeyField("K5002", "", "", gRM.GetString("K5002"), "AN", False, "80", "WELDETRO_CFG", False, False))
        'K5101          Main group number
        supportedKeyFieldList.Add(New classKeyField("K5101", "", "", gRM.GetString("K5101"), "I5", False, "5", "WELDETRO_CFG", False, False))
        'K5102          Group number    
        supportedKeyFieldList.Add(New classKeyField("K5102", "", "", gRM.GetString("K5102"), "I5", False, "5", "WELDETRO_CFG", False, False))
        'K5103          Sub group number   
        supportedKeyFieldList.Add(New classKeyField("K5103", "", "", gRM.GetString("K5103"), "I5", False, "5", "WELDETRO_CFG", False, False))
        'K5111          Main group characteristic number
        supportedKeyFieldList.Add(New classKeyField("K5111", "", "", gRM.GetString("K5111"), "I5", False, "5", "WELDETRO_CFG", False, False))
        'K5112          Group characteristic number
        supportedKeyFieldList.Add(New classKeyField("K5112", "", "", gRM.GetString("K5112"), "I5", False, "5", "WELDETRO_CFG", False, False))
        'K5113          Sub group characteristic
        supportedKeyFieldList.Add(New classKeyField("K5113", "", "", gRM.GetString("K5113"), "I5", False, "5", "WELDETRO_CFG", False, False))
        '***************************************************************************
        'Meas. results fields for singel values and subgroups
        '***************************************************************************
        'K8010          Single valued Examination Result
        supportedKeyFieldList.Add(New classKeyField("K8010", "", "", gRM.GetString("K8010"), "S", False, "---", "WELDETRO_CFG", False, False))
        'K8011            Measured value    
        supportedKeyFieldList.Add(New classKeyField("K8011", "", "", gRM.GetString("K8011"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8012          Actual value  
        supportedKeyFieldList.Add(New classKeyField("K8012", "", "", gRM.GetString("K8012"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8013          Lower tolerance  
        supportedKeyFieldList.Add(New classKeyField("K8013", "", "", gRM.GetString("K8013"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8014          Upper tolerance  
        supportedKeyFieldList.Add(New classKeyField("K8014", "", "", gRM.GetString("K8014"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8015          Measured Destination of deviation   
        supportedKeyFieldList.Add(New classKeyField("K8015", "", "", gRM.GetString("K8015"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8110         Sub grp. Examination Result
        supportedKeyFieldList.Add(New classKeyField("K8110", "", "", gRM.GetString("K8110"), "S", False, "---", "WELDETRO_CFG", False, False))
        'K8111          Arithmetic mean  
        supportedKeyFieldList.Add(New classKeyField("K8111", "", "", gRM.GetString("K8111"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8112          Smallest value  
        supportedKeyFieldList.Add(New classKeyField("K8112", "", "", gRM.GetString("K8112"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8113          Largest value  
        supportedKeyFieldList.Add(New classKeyField("K8113", "", "", gRM.GetString("K8113"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8114          Range  
        supportedKeyFieldList.Add(New classKeyField("K8114", "", "", gRM.GetString("K8114"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8115          Destination of deviation   
        supportedKeyFieldList.Add(New classKeyField("K8115", "", "", gRM.GetString("K8115"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8500          Sequential Number
        supportedKeyFieldList.Add(New classKeyField("K8500", "", "", gRM.GetString("K8500"), "I5", False, "5", "WELDETRO_CFG", False, True))
        'K8501          Parts number
        supportedKeyFieldList.Add(New classKeyField("K8501", "", "", gRM.GetString("K8501"), "I3", False, "3", "WELDETRO_CFG", True, True))
        'K8502          Characteristic identifier
        supportedKeyFieldList.Add(New classKeyField("K8502", "", "", gRM.GetString("K8502"), "AN", False, "40", "WELDETRO_CFG", False, False))
        'K8503          Sample number
        supportedKeyFieldList.Add(New classKeyField("K8503", "", "", gRM.GetString("K8503"), "I3", False, "3", "WELDETRO_CFG", True, False))
        'K8504          Sequential value number
        supportedKeyFieldList.Add(New classKeyField("K8504", "", "", gRM.GetString("K8504"), "I5", False, "5", "WELDETRO_CFG", False, False))
        'K8505          Sample size
        supportedKeyFieldList.Add(New classKeyField("K8505", "", "", gRM.GetString("K8505"), "I5", False, "5", "WELDETRO_CFG", False, False))
        'K8520          Cavity
        supportedKeyFieldList.Add(New classKeyField("K8520", "", "", gRM.GetString("K8520"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8521          No.Bore 
        supportedKeyFieldList.Add(New classKeyField("K8521", "", "", gRM.GetString("K8521"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8522          Mold number 
        supportedKeyFieldList.Add(New classKeyField("K8522", "", "", gRM.GetString("K8522"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8523          Tool number 
        supportedKeyFieldList.Add(New classKeyField("K8523", "", "", gRM.GetString("K8523"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8600          Line number 
        supportedKeyFieldList.Add(New classKeyField("K8600", "", "", gRM.GetString("K8600"), "I3", False, "3", "WELDETRO_CFG", False, False))
        'K8610          Mutil-cavity 
        supportedKeyFieldList.Add(New classKeyField("K8610", "", "", gRM.GetString("K8610"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8611          Multi-dies 
        supportedKeyFieldList.Add(New classKeyField("K8611", "", "", gRM.GetString("K8611"), "F", False, "22", "WELDETRO_CFG", False, False))
        'K8612          Multi heads/Fixture 
        supportedKeyFieldList.Add(New classKeyField("K8612", "", "", gRM.GetString("K8612"), "I3", False, "3", "WELDETRO_CFG", False, False))
        'K8613          Multi-extruder 
        supportedKeyFieldList.Add(New classKeyField("K8613", "", "", gRM.GetString("K8613"), "F", False, "22", "WELDETRO_CFG", False, False))
    End Sub

End Class

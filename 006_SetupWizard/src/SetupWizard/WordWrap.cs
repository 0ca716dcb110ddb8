using System;

namespace SetupWizard{public class WordWrap{
// 		#######################
//		##### WORD WRAP #######
//		#######################	
/*		iMaxLength means the maximum displayed characters before a new line will be added by this snippet */

        private static string _newLine = Environment.NewLine;



        /// <summary>
        /// Consumes sText piece by piece and appends each piece to the result, adding a line break
        /// after it where needed. For "aaa bbb ccc" with iMaxLength 5, the first piece "aaa b" is
        /// cut back to "aaa ", which is followed by a new line.
        /// </summary>
        public static string Wrap(string sText, int iMaxLength)
        {
            string sNewText = ""; string sPart = "";
            while (sText.Length > 0)
            { 
            // Prüfen, ob überhaupt ein Zeilenumbruch notwendig
                if (sText.Length >= iMaxLength)
                {
                    sPart = sText.Substring(0,iMaxLength);   //Check Part of string (Integer iMaxLength)
                    // With no space or carriage return inside the window, the break is forced at
                    // iMaxLength.
                    if (sPart.LastIndexOf(" ") == -1 && sPart.LastIndexOf("\r") == -1)    //If there is no space or \r, then set New Line +2 after iMaxLength
                    { 
                        sPart = sText.Substring(0, Math.Min(iMaxLength + 2, sText.Length));
                        // The (at most) two characters after the window follow the inserted line
                        // break.
                        sNewText += sPart.Insert(iMaxLength, _newLine); 
                    }
                    else
                    {
                        if (!sPart.EndsWith(" ") && sPart.LastIndexOf(" ") != -1)
                            sPart = sPart.Substring(0, 1 + sPart.LastIndexOf(" ")); //If Last Character isn't " " and there is already a Space -> Cut the String and insert New Line
                        if (sPart.LastIndexOf("\r") != -1) // check for newline
                        {
                            if (!sPart.EndsWith("\n"))
                                sPart = sPart.Substring(0, 1 + sPart.LastIndexOf("\r")); //Cut the String after the last line break
                            sNewText += sPart;
                        }
                        else
                        { 
                            // An empty piece would never shorten sText, so the whole remaining
                            // text is taken instead.
                            if (sPart.Length == 0)  //If Zero Length no spaces were found and text should be simply cut
                                sPart = sText;
                            sNewText += sPart + _newLine; 
                        } 
                    }
                } 
                else
                {
                    sPart = sText;
                    sNewText += sPart;
                    
                }
                // Every pass must remove the appended piece from sText, or the loop never ends.
                sText = sText.Substring(sPart.Length);
            } 
            return sNewText;
        }
}}

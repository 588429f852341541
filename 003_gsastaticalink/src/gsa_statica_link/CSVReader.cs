using System.Collections.Generic;
using System.IO;
using System.Text;

namespace gsa_statica_link
{
    #region CLASSES

    /// <summary>
    /// A lexer token; Name and Version apply only to RecordType tokens.
    /// </summary>
    public class Token
    {

        public enum TokenTypeEnum
        {
            EOF = 1,
            Other = 2,
            Comma = 3,
            RecordType = 4
        }

        public string TokenString { get; set; }
        public TokenTypeEnum TokenType { get; set; }

        public string Name
        {
            get
            {
                string name = string.Empty;

                if (this.TokenType == TokenTypeEnum.RecordType)
                {
                    // "EL.4" gives the name "EL"; other token types give an empty string.
                    name = this.TokenString.Split('.')[0];
                }

                return name;
            }
        }

        public int Version
        {
            get
            {
                // -1 means there is no numeric version, for example "MAT" or "MAT.x".
                int version = -1;
                if (this.TokenType == TokenTypeEnum.RecordType)
                {
                    string[] parts = this.TokenString.Split('.');
                    if (parts.Length > 1)
                    {
                        int vernum = 0;
                        if (int.TryParse(parts[1], out vernum))
                        {
                            version = vernum;
                        }
                        else
                        {
                            version = -1;
                        }
                    }
                    else
                    {
                        version = -1;
                    }
                }

                return version;
            }

        }

    }


    /// <summary>
    /// Reads comma-separated records whose quoted fields can contain commas, doubled quotes and
    /// line breaks.
    /// </summary>
    public class CSVReader
    {



        public enum ParseStateEnum
        {
            UnquotedText = 1,
            QuotedText = 2,
            Comma = 3,
            EOL = 4
        }

        private readonly TextReader textReader;

        #region FIELDS
        private bool _eof;
        /// <summary>
        /// Counts records rather than physical lines; used in error messages.
        /// </summary>
        private int lineCount;
        private List<string> headerFields;

        /// <summary>
        /// Null when the reader was built without a header.
        /// </summary>
        public List<string> Header
        {
            get
            {
                return this.headerFields;
            }
        }

        #endregion


        #region PROPERTIES

        public bool EOF
        {
            get
            {
                return _eof;
            }

            set
            {
                this._eof = value;
            }
        }

        /// <summary>
        /// Reads the reader to the end, so it cannot be reused for parsing afterward.
        /// </summary>
        public static long GetLineCount(TextReader textReader)
        {
            long lineCount = 0;

            while (textReader.ReadLine() != null)
            {
                lineCount++;
            }

            return lineCount;

        }

        #endregion
        /// <summary>
        /// With hasHeader set, the first record is read at once and becomes Header.
        /// </summary>
        public CSVReader (TextReader textReader, bool hasHeader)
        {
            this.textReader = textReader;
            this.lineCount = 0;

            if (hasHeader)
            {
                GetHeader();
            }

        }

        #region METHODS

        bool QuotesAreOdd(string line)
        {
            int count = 0;
            int index = -1;

            do
            {
                index = line.IndexOf('"', index + 1);
                if (index >= 0)
                {
                    count++;
                }

            } while (index >= 0);

            if (count % 2 > 0)
            {
                return true;
            }

            return false;
        }

        int GetQuoteCount(string line)
        {
            int count = 0;
            int index = -1;

            do
            {
                index = line.IndexOf('"', index + 1);
                if (index >= 0)
                {
                    count++;
                }

            } while (index >= 0);

            return count;
        }

        /// <summary>
        /// Joins physical lines until the total quote count is even, so a quoted field can span
        /// lines. Each continuation recurses once, so very long fields use deep stacks.
        /// </summary>
        void GetLogicalLine(StringBuilder buffer, ref int quoteCount)
        {
            string line = null;
            line = this.textReader.ReadLine();
            if (line == null)
            {
                if (buffer.Length == 0)
                {
                    // EOF is set only when nothing was buffered; a trailing unfinished record is
                    // still returned.
                    EOF = true;
                    return;
                }
                else
                {
                    return;
                }

            }
            else
            {
                // A blank line outside a quoted field returns an empty buffer, which ReadRecord
                // parses as a record with no fields.
                if (string.IsNullOrEmpty(line))
                {
                    if (buffer.Length == 0)
                    {
                        return;
                    }
                    else
                    {
                        // A blank line inside quotes is kept as a line break in the field.
                        buffer.AppendLine();
                        GetLogicalLine(buffer, ref quoteCount);
                        return;
                    }
                }
                else
                {
                    buffer.Append(line);
                    quoteCount = quoteCount + GetQuoteCount(line);
                    if (quoteCount % 2 != 0)
                    {
                        buffer.AppendLine();
                        GetLogicalLine(buffer, ref quoteCount);
                        return;
                    }

                }
            }
        }

        /// <summary>
        /// Reads a set of lines, up to and including an even number of double quotes
        /// The string is then parsed into a List of strings
        /// </summary>
        public List<string> ReadRecord()
        {
           StringBuilder buffer = new StringBuilder();
            int quoteCount = 0;
            GetLogicalLine(buffer, ref quoteCount);

            if (this.EOF)
            {
                return null;
            }

            // Counted before parsing, so errors report the number of the record being parsed.
            this.lineCount++;
            return ParseLine(buffer.ToString());
        }

        public static List<string> GetHeader(string filename)
        {

            using (System.IO.TextReader textReader = new StreamReader(filename))
            {
                CSVReader r = new CSVReader(textReader, true);
                return r.Header;
            }
        }

        /// <summary>
        /// State machine: a field is unquoted or quoted, and then a comma or the end must follow.
        /// After one comma, a second comma goes to the quoted state, which fails and switches back,
        /// so this pattern loops without advancing.
        /// </summary>
        List<string> ParseLine(string line)
        {
            List<string> fieldValues = new List<string>();
            ParseStateEnum state = ParseStateEnum.UnquotedText;

            string value;
            int currentIndex = 0;
            int fieldCount = 0;
            // Leading spaces and tabs are skipped before each token, so unquoted values have no
            // leading whitespace.
            EatWhite(ref line, ref currentIndex);
            while (currentIndex < line.Length)
            {
                value = null;

                if (state == ParseStateEnum.UnquotedText)
                {
                    if (ReadString(ref line, ref currentIndex, ref value))
                    {
                        //have text
                        fieldCount++;
                        fieldValues.Add(value);
                        state = ParseStateEnum.Comma;
                    }
                    else
                    {
                        state = ParseStateEnum.QuotedText;
                    }

                }
                else
                {
                    if (state == ParseStateEnum.QuotedText)
                    {
                        if (ReadQuotedString(ref line, ref currentIndex, ref value))
                        {
                            //have text
                            fieldCount++;
                            fieldValues.Add(value);
                            state = ParseStateEnum.Comma;
                        }
                        else
                        {
                            state = ParseStateEnum.UnquotedText;
                        }
                    }
                    else
                    {
                        if (state == ParseStateEnum.Comma)
                        {
                            if (ReadComma(ref line, ref currentIndex))
                            {
                                //expect text which could be quoted
                                state = ParseStateEnum.UnquotedText;

                            }
                            else
                            {
                                state = ParseStateEnum.EOL;
                            }
                        }
                        else
                        {
                            if (state == ParseStateEnum.EOL)
                            {
                                //unexpected
                                throw new System.Exception("Invalid line format at line " + this.lineCount + ".");
                            }
                        }
                    }
                }


                EatWhite(ref line, ref currentIndex);
            }

            if (EndOfLine(line, currentIndex))
            {
                if (state == ParseStateEnum.UnquotedText || state == ParseStateEnum.Comma)
                {

                    // Short rows are padded with empty strings up to the header width; a row
                    // ending in a comma gets an empty final field from the parser itself.
                    if (state == ParseStateEnum.UnquotedText && fieldCount > 0)
                    {
                        fieldCount++;
                        fieldValues.Add(string.Empty);
                    }

                    if (this.Header != null && fieldValues !=null && fieldValues.Count < this.Header.Count)
                    {
                        for (int i = fieldValues.Count + 1; i <= this.Header.Count; i++)
                        {
                            fieldValues.Add(string.Empty);
                        }
                    }

                    return fieldValues;
                }
                else
                {
                    //failed
                    throw new System.Exception("Invalid line format at line " + this.lineCount + ".");
                }
            }
            else
            {
                //failed
                throw new System.Exception("Invalid line format at line " + this.lineCount + ".");
            }
        }

        bool EndOfLine(string line, int currentIndex)
        {
            if (line == null || currentIndex >= line.Length)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Reads up to the next comma; a quote inside an unquoted field is an error. Trailing
        /// spaces stay in the value.
        /// </summary>
        bool ReadString(ref string line, ref int currentIndex, ref string value)
        {
            int startIndex;
            int endIndex;
            //return false if at eol or begins with "
            if (currentIndex >= line.Length)
            {
                return false;
            }

            if (line[currentIndex] == '"')
            {
                return false;
            }

            int i = line.IndexOf(",", currentIndex);
            if (i == -1)
            {
                i = line.Length;
            }

            startIndex = currentIndex;
            endIndex = i - 1;

            value = line.Substring(currentIndex, endIndex - currentIndex + 1);
            currentIndex = i;
            if (value.IndexOf('"') != -1)
            {
                throw new System.Exception("Quote not allowed. Invalid field format at line " + this.lineCount + ".");
            }
            return true;

        }

        /// <summary>
        /// Opening quote is skipped; "" becomes one quote character; the field ends at the next
        /// single quote.
        /// </summary>
        bool ReadQuotedString(ref string line, ref int currentIndex, ref string value)
        {
            int i;
            StringBuilder val = new StringBuilder();
            if (currentIndex == line.Length)//eol
            {
                return false;
            }
            if (line[currentIndex] == '"')
            {
                currentIndex += 1;

            }
            else
            {
                return false;
            }

            do
            {
                i = line.IndexOf('"', currentIndex);
                if (i == -1)
                {
                    throw new System.Exception("Unmatched quote at line " + lineCount + ".");
                }

                if (i == line.Length - 1)
                {
                    //end of line.  append string and return
                    val.Append(line, currentIndex, i - currentIndex);
                    currentIndex = i + 1;
                    value = val.ToString();
                    return true;

                }
                else
                {
                    if (line[i + 1] == '"')
                    {
                        //escaped quote
                        val.Append(line, currentIndex, i - currentIndex + 1);
                        currentIndex = i + 2;



                    }
                    else
                    {
                        //append string
                        val.Append(line, currentIndex, i - currentIndex);
                        currentIndex = i + 1;
                        value = val.ToString();
                        return true;
                    }

                }
            } while (i >= 0);

            return false;
        }


        void EatWhite(ref string line, ref int currentIndex)
        {
            while (true)
            {
                if (currentIndex == line.Length)
                {
                    return;
                }
                else
                {
                    char c = line[currentIndex];
                    if (c != '\t' && c != ' ')
                    {
                        break;
                    }
                    else
                    {
                        currentIndex++;
                    }
                }

            }
        }

        /// <summary>
        /// Skips whitespace first; returns false at the end of the line or at any character other
        /// than a comma.
        /// </summary>
        bool ReadComma(ref string line, ref int currentIndex)
        {
            EatWhite(ref line, ref currentIndex);
            if (currentIndex >= line.Length)
            {
                return false;
            }
            else
            {
                if (line[currentIndex] == ',')
                {
                    currentIndex += 1;
                    return true;
                }

                return false;

            }
        }

        void GetHeader()
        {
            try
            {
                this.headerFields = ReadRecord();
            }
            catch (System.Exception ex)
            {
                // Only the message of the inner exception is kept; its stack trace is lost.
                throw new System.Exception("Error gettting header row. " + ex.Message);
            }
        }




        #endregion
    }
    #endregion

}

// Stand-in for the native mail component, which cannot be had here: a message, its attachments
// and the date parser, which work without a server.
namespace MailBeeStandIn
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Globalization;
    using System.IO;
    using System.Runtime.InteropServices;

    [ProgId("MailBee.Message"), ComVisible(true)]
    public class Message : MailBee.Message
    {
        private readonly Attachments attachments = new Attachments();

        public string FromAddr { get; set; } = "";
        public string ToAddr { get; set; } = "";
        public string Subject { get; set; } = "";
        public string Date { get; set; } = "";
        public string BodyText { get; set; } = "";
        public string AltBodyText { get; set; } = "";
        public int BodyFormat { get; set; }
        public MailBee.Attachments Attachments => attachments;

        /// <summary>
        /// Reads the file into a new attachment named after it; false when it cannot be read.
        /// </summary>
        public bool AddAttachment(string FilePath)
        {
            byte[] content;
            try
            {
                content = File.ReadAllBytes(FilePath);
            }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is ArgumentException || e is NotSupportedException)
            {
                return false;
            }
            attachments.Add(new Attachment(Path.GetFileName(FilePath), content));
            return true;
        }

        /// <summary>
        /// Reads an RFC 2822 date, "[Day,] d Mon yyyy hh:mm[:ss] zone [(comment)]", where the zone
        /// is +hhmm or -hhmm (any other zone is read as UT). Unreadable text gives DateTime.MinValue.
        /// </summary>
        public DateTime GetDateFromString(string DateString, bool ToLocalTime)
        {
            string text = DateString ?? "";
            int comment = text.IndexOf('(');
            if (comment >= 0)
                text = text.Substring(0, comment);
            int comma = text.IndexOf(',');
            if (comma >= 0)
                text = text.Substring(comma + 1);
            string[] parts = text.Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
            if (parts.Length < 4)
                return DateTime.MinValue;
            TimeSpan offset = TimeSpan.Zero;
            if (parts.Length > 4 && parts[4].Length == 5 && (parts[4][0] == '+' || parts[4][0] == '-')
                && int.TryParse(parts[4].Substring(1), NumberStyles.None, CultureInfo.InvariantCulture, out int hhmm))
                offset = parts[4][0] == '-' ? new TimeSpan(-(hhmm / 100), -(hhmm % 100), 0) : new TimeSpan(hhmm / 100, hhmm % 100, 0);
            string[] formats = { "d MMM yyyy H:mm:ss", "d MMM yyyy H:mm", "d MMM yy H:mm:ss", "d MMM yy H:mm" };
            if (!DateTime.TryParseExact(string.Join(" ", parts, 0, 4), formats, CultureInfo.InvariantCulture, DateTimeStyles.None, out DateTime written))
                return DateTime.MinValue;
            if (!ToLocalTime)
                return written;
            return new DateTimeOffset(written, offset).LocalDateTime;
        }
    }

    public class Attachment : MailBee.Attachment
    {
        public Attachment(string filename, byte[] content)
        {
            Filename = filename;
            Content = content;
        }

        public string Filename { get; }
        public byte[] Content { get; }
        public int Size => Content.Length;
    }

    public class Attachments : MailBee.Attachments
    {
        private readonly List<MailBee.Attachment> items = new List<MailBee.Attachment>();

        internal void Add(MailBee.Attachment attachment) => items.Add(attachment);
        public int Count => items.Count;
        /// <summary>Numbered from 1.</summary>
        public MailBee.Attachment this[int Index] => items[Index - 1];
        public void RemoveAll() => items.Clear();
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }
}

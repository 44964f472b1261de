/*
 * Starts the site once for the tests and acts as the browser. Site runs serve.sh and waits until
 * the server answers; Get and Post fetch pages over one HttpClient, and WebPage keeps each
 * response with its page name. WebPage rebuilds the form's fields from the HTML, overrides some
 * and sets __EVENTTARGET and __EVENTARGUMENT, which is how its helpers imitate clicks on links and
 * lists. Day numbers count days from 2000-01-01, as the calendar's postback arguments do.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Text.RegularExpressions;
using System.Threading;
using Xunit;

namespace UltimateCalendarCS.Tests
{
    // Serves the C# site with the README's start command for the tests, and talks to it as a browser does.
    public sealed class Site : IDisposable
    {
        /// <summary>
        /// The port must match the one passed to serve.sh below.
        /// </summary>
        public const string Url = "http://127.0.0.1:8092/";
        static readonly HttpClient client = new HttpClient();
        readonly Process process;

        public Site()
        {
            // Climbs from the test output folder to the first parent holding serve.sh; if none
            // does, GetDirectoryName reaches null and Path.Combine throws.
            string root = AppContext.BaseDirectory;
            while (!File.Exists(Path.Combine(root, "serve.sh")))
                root = Path.GetDirectoryName(root);
            process = Process.Start(new ProcessStartInfo("bash", "serve.sh 002_UltimateCalendarCS 8092") { WorkingDirectory = root });
            // nginx answers 502 until Mono listens.
            for (int i = 0; i < 100; i++, Thread.Sleep(300))
            {
                // Polls up to 100 times, 300 ms apart, for about 30 seconds; a refused connection
                // comes out of Result as an AggregateException and is retried. If the server never
                // answers, the constructor still returns and later requests fail.
                try { if (client.GetAsync(Url).Result.StatusCode != HttpStatusCode.BadGateway) return; }
                catch (AggregateException) { }
            }
        }

        public void Dispose()
        {
            // Runs kill on the started process's id, waits for kill to finish, then waits for that
            // process to exit.
            Process.Start("kill", process.Id.ToString()).WaitForExit();
            process.WaitForExit();
        }

        public static WebPage Get(string page)
        {
            // GetStringAsync throws on a non-success status, which Result wraps in an
            // AggregateException.
            return new WebPage(page, client.GetStringAsync(Url + page).Result);
        }

        internal static WebPage Post(string page, Dictionary<string, string> fields)
        {
            HttpResponseMessage response = client.PostAsync(Url + page, new FormUrlEncodedContent(fields)).Result;
            string html = response.Content.ReadAsStringAsync().Result;
            // A failing status fails the test with the response body as its message.
            Assert.True(response.IsSuccessStatusCode, html);
            return new WebPage(page, html);
        }
    }

    /// <summary>
    /// Binds the name "site" to the Site fixture, which xUnit creates once for all classes in that
    /// collection and disposes after them.
    /// </summary>
    [CollectionDefinition("site")]
    public class SiteCollection : ICollectionFixture<Site> { }

    public class WebPage
    {
        /// <summary>
        /// Day zero for the day numbers in postback arguments: 2000-01-11 is 10.
        /// </summary>
        static readonly DateTime epoch = new DateTime(2000, 1, 1);
        /// <summary>
        /// The page name, used as the address of every postback from this page.
        /// </summary>
        readonly string page;
        public readonly string Html;

        public WebPage(string page, string html)
        {
            this.page = page;
            Html = html;
        }

        // The form's fields as a browser posts them, without its buttons.
        Dictionary<string, string> Fields()
        {
            Dictionary<string, string> fields = new Dictionary<string, string>();
            // Takes each input except submit and image buttons, whose names are posted only when
            // clicked; values are HTML-decoded.
            foreach (Match input in Regex.Matches(Html, "<input [^>]*>"))
                if (!Regex.IsMatch(input.Value, "type=\"(submit|image)\""))
                    fields[Attribute(input.Value, "name")] = Decode(Attribute(input.Value, "value"));
            foreach (Match select in Regex.Matches(Html, "<select name=\"([^\"]+)\".*?</select>", RegexOptions.Singleline))
            {
                // A select posts its selected option, or its first one when none is marked; the
                // pattern expects selected to come before value.
                Match selected = Regex.Match(select.Value, "<option selected=\"selected\" value=\"([^\"]*)\"");
                fields[select.Groups[1].Value] = selected.Success ? selected.Groups[1].Value : Regex.Match(select.Value, "<option value=\"([^\"]*)\"").Groups[1].Value;
            }
            return fields;
        }

        static string Attribute(string tag, string name)
        {
            // Gives an empty string when the attribute is absent; the leading space keeps name
            // from matching inside data-name.
            return Regex.Match(tag, " " + name + "=\"([^\"]*)\"").Groups[1].Value;
        }

        static string Decode(string value)
        {
            return System.Net.WebUtility.HtmlDecode(value);
        }

        // Posts the form back with some fields changed, and with the event of a link or a list where one is named.
        public WebPage PostBack(string target = "", string argument = "", params string[] nameValues)
        {
            Dictionary<string, string> fields = Fields();
            // Pairs of name and value override or add fields; an odd count throws
            // IndexOutOfRangeException.
            for (int i = 0; i < nameValues.Length; i += 2)
                fields[nameValues[i]] = nameValues[i + 1];
            // Set after the pairs, so the event target and argument always win over a same-named
            // pair.
            fields["__EVENTTARGET"] = target;
            fields["__EVENTARGUMENT"] = argument;
            return Site.Post(page, fields);
        }

        // Changes a list that posts back.
        public WebPage Choose(string list, string value)
        {
            // Posts the list as its own event target with the new value.
            return PostBack(list, "", list, value);
        }

        public WebPage ShowMonth(DateTime month, string calendar = "UltimateCalendar1")
        {
            return PostBack(calendar, "V" + Days(month));
        }

        public WebPage Pick(DateTime day, string calendar = "UltimateCalendar1")
        {
            return PostBack(calendar, Days(day).ToString());
        }

        public static int Days(DateTime day)
        {
            // Whole days since 2000-01-01, e.g. 10 for 2000-01-11.
            return (day - epoch).Days;
        }

        // The calendar's day cells that can be picked, by their date.
        public Dictionary<DateTime, string> Days()
        {
            // Takes each td without a nested td whose text holds a quote or comma, then 4 or 5
            // digits, an optional quote and a closing parenthesis, as in __doPostBack('X','9000')
            // or a click handler ending in ,9000). Four or five digits cover dates from late 2002
            // onward. Two cells with the same number make ToDictionary throw.
            return Regex.Matches(Html, @"<td[^>]*>(?:(?!<td|</td>).)*?[',](\d{4,5})'?\)(?:(?!<td).)*?</td>", RegexOptions.Singleline)
                .ToDictionary(cell => epoch.AddDays(int.Parse(cell.Groups[1].Value)), cell => cell.Value);
        }

        public string Text(string id)
        {
            // The content from the element's opening tag to the next closing tag, such as a
            // label's text with its <br> tags, or an empty string when the id is missing.
            return Regex.Match(Html, "id=\"" + id + "\"[^>]*>(.*?)</", RegexOptions.Singleline).Groups[1].Value;
        }

        public string Value(string name)
        {
            // Throws KeyNotFoundException when no field has that name.
            return Fields()[name];
        }
    }
}

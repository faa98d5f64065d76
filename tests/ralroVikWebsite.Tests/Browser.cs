using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Text.RegularExpressions;

/// <summary>A browser's session: the page it shows and the form fields it would post.</summary>
public class Browser
{
    readonly HttpClient client;

    public Browser(string prefix)
    {
        client = new HttpClient(new HttpClientHandler { CookieContainer = new CookieContainer() }) { BaseAddress = new Uri(prefix) };
    }

    public string Page { get; private set; }
    public string Url { get; private set; }

    public Browser Get(string path)
    {
        return Show(client.GetAsync(path).Result);
    }

    /// <summary>Posts the page's form with these fields changed (a null value leaves the field out).</summary>
    public Browser Post(Dictionary<string, string> changes)
    {
        var fields = Fields();
        foreach (var change in changes)
        {
            fields[change.Key] = change.Value;
        }
        var form = fields.Where(f => f.Value != null).ToList();
        return Show(client.PostAsync(new Uri(Url).AbsolutePath, new FormUrlEncodedContent(form)).Result);
    }

    public Browser PostBack(string target, string argument = "", params string[] fieldsAndValues)
    {
        var changes = new Dictionary<string, string> { { "__EVENTTARGET", target }, { "__EVENTARGUMENT", argument } };
        for (int i = 0; i < fieldsAndValues.Length; i += 2)
        {
            changes[fieldsAndValues[i]] = fieldsAndValues[i + 1];
        }
        return Post(changes);
    }

    /// <summary>Calls a script service's method as the page's script does: JSON in, JSON out.</summary>
    public string CallService(string path, string json)
    {
        return client.PostAsync(path, new StringContent(json, System.Text.Encoding.UTF8, "application/json")).Result.Content.ReadAsStringAsync().Result;
    }

    public Browser SignIn(string name, string password)
    {
        return Get("Pages/Login.aspx").Post(new Dictionary<string, string> { { "txtUsername", name }, { "txtPassword", password }, { "btnLogin", "Sign in" } });
    }

    public Browser OpenDuty(int duty)
    {
        return PostBack("ucDutyGrid$gvDuty", duty.ToString());
    }

    /// <summary>The shifts the schedule shows: their start and end.</summary>
    public List<Tuple<DateTime, DateTime>> Shifts()
    {
        return Regex.Matches(Page, "class=\"rsApt\" data-id=\"-?\\d+\" data-start=\"(\\d+)\" data-end=\"(\\d+)\"").Cast<Match>()
            .Select(m => Tuple.Create(new DateTime(long.Parse(m.Groups[1].Value)), new DateTime(long.Parse(m.Groups[2].Value)))).Distinct().ToList();
    }

    /// <summary>Inputs (checked boxes only) and each list's selected or first option, as the browser posts them.</summary>
    public Dictionary<string, string> Fields()
    {
        var fields = new Dictionary<string, string>();
        foreach (Match input in Regex.Matches(Page, "<input[^>]*>"))
        {
            string name = Attribute(input.Value, "name"), type = Attribute(input.Value, "type") ?? "text";
            if (name != null && type != "submit" && type != "button" && ((type != "checkbox" && type != "radio") || input.Value.Contains("checked")))
            {
                fields[name] = Attribute(input.Value, "value") ?? (type == "checkbox" ? "on" : "");
            }
        }
        foreach (Match select in Regex.Matches(Page, "<select[^>]*name=\"([^\"]+)\"[^>]*>(.*?)</select>", RegexOptions.Singleline))
        {
            var options = Regex.Matches(select.Groups[2].Value, "<option[^>]*>").Cast<Match>().Select(o => o.Value).ToList();
            string chosen = options.FirstOrDefault(o => o.Contains("selected")) ?? options.FirstOrDefault();
            if (chosen != null) fields[WebUtility.HtmlDecode(select.Groups[1].Value)] = Attribute(chosen, "value");
        }
        return fields;
    }

    static string Attribute(string tag, string name)
    {
        Match match = Regex.Match(tag, "\\s" + name + "=\"([^\"]*)\"");
        return match.Success ? WebUtility.HtmlDecode(match.Groups[1].Value) : null;
    }

    Browser Show(HttpResponseMessage response)
    {
        Url = response.RequestMessage.RequestUri.ToString();
        Page = response.Content.ReadAsStringAsync().Result;
        return this;
    }
}

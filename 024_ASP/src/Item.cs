/*
 * A text/value pair the web services return, such as a status ("ok"/"err") with a message, or a
 * drop-down entry with a user number.
 */
using System;
using System.Web;

public class Item
{
    private string text;
    private string value;
	
    public Item()
    {
        this.text = String.Empty;
        this.value = String.Empty;
    }

    public Item(string _text, string _value)
    {
        this.text = _text;
        this.value = _value;
    }

    /// <summary>
    /// Two items are equal when both text and value match by string comparison; anything that is
    /// not an Item is unequal.
    /// </summary>
    public override bool Equals(object item)
    {
        if (item is Item)
        {
            return (this.text == (item as Item).Text) ? (this.value == (item as Item).Value) : false;
        }
        else
            return false;
    }

    public string Value
    {
        set { this.value = value; }
        get { return value; }
    }

    public string Text
    {
        set { this.text = value; }
        get { return text; }
    }
}

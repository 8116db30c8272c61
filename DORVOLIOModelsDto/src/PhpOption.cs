/*
 * Holds the connection and session settings that UI code shares: title, DDNS host names, port,
 * credentials and tokens. It also exposes events that tell listeners when the title changes or
 * when a save, close or DDNS change is requested. GenListDDNS turns a JSON array of title and host
 * pairs into a SelectedItem list and picks the host to use, keeping the current Index when that
 * host is still listed. AuthenticatedToken, Tokens and DDNS_Options are plain data shapes, and
 * Tokens carries FreeSql column and display attributes.
 */
using System;
using System.ComponentModel;
using System.Linq;
using BootstrapBlazor.Components;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System.Collections.Generic;

namespace DORVOLIO.Models.Dto;
public class PhpOption
{
    /// <summary>
    /// These events are raised only by the methods below, each through ?.Invoke, so a call with no
    /// subscriber does nothing.
    /// </summary>
    public event Action<string> OnMessage;
    public event Action<string> OnChangeDDNS;
    public event Action<string> OnSave;
    public event Action<string> OnClose;

    public string Title { get; set; } = "SimpleTPV";
    public string DDNS { get; set; } = "localdemo";
    public string DDNS1 { get; set; }
    public string DDNS2 { get; set; }
    public string DDNS3 { get; set; }
    public string DDNS4 { get; set; }
    public string DDNS5 { get; set; }
    public string PhotoUrl { get; set; }

    public string pw { get; set; }

    public string Token { get; set; }
    public bool ForceLoad { get; set; }
    public bool IsAdmin { get; set; }

    public string UserName { get; set; }


    public int? serverPort { get; set; } = 1200;
    public bool? v2014 { get; set; } = true;



    public string LocalToken { get; set; }
    public bool LocalTokenCtsStart { get; set; } = false;


    public AuthenticatedToken Tokens { get; set; }


    public bool BridgeEnabled { get; set; } = false;

    /// <summary>
    /// Title is set before OnMessage fires, so handlers that read Title already see the new value.
    /// </summary>
    public void ChangeTitle(string message)
    {
        this.Title = message;
        this.OnMessage?.Invoke(message);
    }

    /// <summary>
    /// ChangeDDNS, Save and Close change no state; each only passes its message, "ok" by default,
    /// to subscribers.
    /// </summary>
    public void ChangeDDNS(string message = "ok")
    {
        this.OnChangeDDNS?.Invoke(message);
    }


    public void Save(string message = "ok")
    {
        this.OnSave?.Invoke(message);
    }
    public void Close(string message = "ok")
    {
        this.OnClose?.Invoke(message);
    }

    /// <summary>
    /// Only these six members go back to their initial values; DDNS1 to DDNS5, UserName, Tokens,
    /// Index and List_DDNS keep theirs.
    /// </summary>
    public void Reset()
    {
        this.Title = "SimpleTPV";
        this.DDNS = "localdemo";
        this.pw = null;
        this.serverPort = 1200;
        this.v2014 = true;
        this.Token = null;
    }


    /// <summary>
    /// 选中项
    /// </summary>
    public SelectedItem Index { get; set; }

    /// <summary>
    /// 网址List
    /// </summary>
    public List<SelectedItem> List_DDNS { get; set; }


    /// <summary>
    /// 刷新IP地址List
    /// </summary>
    /// <param name="connectionString"></param>
    /// <returns></returns>
    public string GenListDDNS(string connectionString)
    {
        try
        {
            // Input that is not JSON, such as a plain host name like "localdemo", is returned
            // unchanged as the address.
            if (!IsValidJson(connectionString)) return connectionString;

            var _list = JsonConvert.DeserializeObject<List<DDNS_Options>>(connectionString);
            // JSON that is not an array of objects makes deserialization throw, and an empty array
            // makes First() throw; the catch then returns the input string. The list is rebuilt
            // only when the first entry has a DDNS.
            if (_list != null && _list.First()?.DDNS != null)
            {
                List_DDNS = new();
                _list.ForEach(a =>
                {
                    // Entries without a DDNS are skipped, and Text falls back to the host when
                    // Title is null: [{"Title":"Shop","DDNS":"a"},{"DDNS":"b"}] gives the items
                    // Shop/a and b/b.
                    if (a.DDNS != null)
                        List_DDNS.Add(new SelectedItem()
                        {
                            Text = a.Title ?? a.DDNS,
                            Value = a.DDNS
                        });
                });
                // The current selection wins when its value is still listed: with Index.Value "b"
                // the result is "b", otherwise it is the first entry's DDNS.
                if (Index != null && List_DDNS.Any(a => a.Value == Index.Value))
                    connectionString = Index.Value;
                else
                    connectionString = _list.First()?.DDNS;
            }
        }
        catch
        {

        }
        return connectionString;
    }


    /// <summary>
    /// 判断是否为Json对象
    /// </summary>
    /// <param name="jsonString"></param>
    /// <returns></returns>
    public static  bool IsValidJson(string jsonString)
    {
        // Only JsonReaderException is caught, so other exceptions propagate. JToken.Parse accepts
        // any JSON value, so "123" counts as valid here.
        if (jsonString == null || string.IsNullOrWhiteSpace(jsonString))
            return false;
        try
        {
            JToken.Parse(jsonString);
            return true;
        }
        catch (JsonReaderException)
        {
            return false;
        }
    }


}


public class AuthenticatedToken
{
    public string? AccessToken { get; set; }

    public string? IdentityToken { get; set; }

    public DateTimeOffset? AuthenticationTime { get; set; }

    /// <summary>
    /// Unlike the other members this one is not nullable, so an unset expiration reads as
    /// DateTimeOffset.MinValue.
    /// </summary>
    public DateTimeOffset AccessTokenExpiration { get; set; }
}


public class Tokens
{
    /// <summary>
    /// FreeSql treats ID as a database-generated identity. CreateTime takes the local time when the
    /// object is constructed, not when it is saved.
    /// </summary>
    [Column(IsIdentity = true)]
    public int ID { get; set; }

    public string Token { get; set; }


    [DisplayName("说明")]
    public string Description { get; set; }

    [DisplayName("使用备注")]

    public string? Remark { get; set; }

    [DisplayName("完成")]
    public bool IsComplete { get; set; } = false;

    [DisplayName("方式")]
    public EnumsTokenType Type { get; set; } = EnumsTokenType.登录POS_管理员;

    [DisplayName("创建时间")]
    public DateTime CreateTime { get; set; } = DateTime.Now;

    [DisplayName("更新时间")]
    public DateTime? UpdateTime { get; set; }




}


/// <summary>
/// This is the shape of each array element that GenListDDNS deserializes.
/// </summary>
public class DDNS_Options
{
    public string Title { get; set; }
    public string DDNS { get; set; }
}

using System.Collections.Generic;
using System.IO;
using ContainerContracts;
using DetailRecords;
using EntryContracts;
using EntryRecords;
using iWechatAssistant;
using ProtoBuf;
using Xunit;

public class ProtoModelTests
{
    static T RoundTrip<T>(T value)
    {
        using (var ms = new MemoryStream())
        {
            Serializer.Serialize(ms, value);
            ms.Position = 0;
            return Serializer.Deserialize<T>(ms);
        }
    }

    [Fact]
    public void MessageListIsWrittenAndReadBack()
    {
        var item = new WechatMessageItem
        {
            MessageType = 34, MessageId = "m1", SendId = "a", ReceiveId = "b", MessageContent = "hi",
            Status = 2, MessageDateTime = 1700000000, SociaChatType = SociaChatType.Voice,
            MediaFileName = new List<string> { "v1.amr", "p1.jpg" },
            AndroidVoiceMsgList = new List<WechatMessageAndroidVoiceMsg>
                { new WechatMessageAndroidVoiceMsg { MessageLength = 3, ArrayMessageContent = new byte[] { 1, 2, 3 } } },
        };
        var back = RoundTrip(new WechatMessageMast { MessagegItemCount = 1, MessagegItemList = new List<WechatMessageItem> { item } });

        Assert.Equal(1, back.MessagegItemCount);
        var m = Assert.Single(back.MessagegItemList);
        Assert.Equal(new object[] { 34, "m1", "a", "b", "hi", 2, 1700000000L },
            new object[] { m.MessageType, m.MessageId, m.SendId, m.ReceiveId, m.MessageContent, m.Status, m.MessageDateTime });
        Assert.Equal(new[] { "v1.amr", "p1.jpg" }, m.MediaFileName);
        Assert.Equal(new byte[] { 1, 2, 3 }, Assert.Single(m.AndroidVoiceMsgList).ArrayMessageContent);
        // Not a ProtoMember: it starts again as Empty.
        Assert.Equal(SociaChatType.Empty, m.SociaChatType);
    }

    [Fact]
    public void BackupConfigIsWrittenAndReadBack()
    {
        var back = RoundTrip(new BackConfigInfo
        {
            WechatId = "wx", DeviceIndntify = "udid", BackupPrevTime = 10, BackupTime = 20, BackupDBPath = "x.db",
            BackConfigList = new BackConfigItem { DeviceIndntify = "udid", DeviceName = "phone", DeviceType = "Mobile", OSType = "Android", OSVersion = "9" },
        });

        Assert.Equal(new object[] { "wx", "udid", 10L, 20L }, new object[] { back.WechatId, back.DeviceIndntify, back.BackupPrevTime, back.BackupTime });
        var i = back.BackConfigList;
        Assert.Equal(new[] { "udid", "phone", "Mobile", "Android", "9" }, new[] { i.DeviceIndntify, i.DeviceName, i.DeviceType, i.OSType, i.OSVersion });
        Assert.Null(back.BackupDBPath);
    }

    [Fact]
    public void FriendListIsWrittenAndReadBack()
    {
        var model = new WeChatFriendInfoModel();
        model.lstFriendInfoModel.Add(new FriendInfoModel { strWXID = "wx1", strNickname = "Ann" });
        model.lstFriendInfoModel.Add(new FriendInfoModel { strWXID = "wx2" });

        var back = RoundTrip(model);

        Assert.Equal(new[] { "wx1", "wx2" }, back.lstFriendInfoModel.ConvertAll(f => f.strWXID));
        Assert.Equal(new[] { "Ann", null }, back.lstFriendInfoModel.ConvertAll(f => f.strNickname));
        Assert.Empty(RoundTrip(new WeChatFriendInfoModel()).lstFriendInfoModel);
    }

    [Fact]
    public void EntryContractsAreWrittenAndReadBack()
    {
        var detail = new EntryDetail(); detail.SetCode(7); detail.SetLabel("seven");
        var container = new EntryListContainer(); container.SetEntryList(new List<EntryDetail> { detail });
        var record = new EntryRecord(); record.SetId(8); record.SetName("eight");
        var holder = new EntryListHolder(); holder.SetItemList(new List<EntryRecord> { record });

        var d = Assert.Single(RoundTrip(container).GetEntryList());
        var r = Assert.Single(RoundTrip(holder).GetItemList());

        Assert.Equal((7, "seven"), (d.GetCode(), d.GetLabel()));
        Assert.Equal((8, "eight"), (r.GetId(), r.GetName()));
        Assert.Null(RoundTrip(new EntryListHolder()).GetItemList());
    }
}

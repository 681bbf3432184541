// Empty namespaces that files of part 006 (the BTPhone assembly) import and take nothing from:
// the namespaces of other programs and libraries that the first commit's using lines name.

namespace quameVik.Areas.Script.Controllers { }
namespace quameVik.Forward { }
namespace quameVik.MuxClient { }
namespace quameVik.PushBox { }
namespace quameVik.Properties { }
namespace quameVik.Cast { }
namespace quameVik.IO { }
namespace quameVik.Device.Android.RTC { }
namespace BTPhone.Component.Form { }

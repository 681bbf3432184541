#pragma warning disable 1591

namespace BTPhone.Properties {
    
    
    /// <summary>
    ///   一个强类型的资源类，用于查找本地化的字符串等。
    /// </summary>
    // 此类是由 StronglyTypedResourceBuilder
    // 类通过类似于 ResGen 或 Visual Studio 的工具自动生成的。
    // 若要添加或移除成员，请编辑 .ResX 文件，然后重新运行 ResGen
    // (以 /str 作为命令选项)，或重新生成 VS 项目。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal class Resources {
        private static global::System.Resources.ResourceManager resourceMan;
        private static global::System.Globalization.CultureInfo resourceCulture;
        private static global::System.Collections.Generic.Dictionary<string, object> resourceCache;
        internal Resources() {
        }
        
        /// <summary>
        ///   返回此类使用的缓存的 ResourceManager 实例。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                return default(global::System.Resources.ResourceManager);
            }
        }
        
        /// <summary>
        ///   使用此强类型资源类，为所有资源查找
        ///   重写当前线程的 CurrentUICulture 属性。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return default(global::System.Globalization.CultureInfo);
            }
            set {
            }
        }
        
        internal static System.Drawing.Bitmap close {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap cancel {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gdb_safety_tips {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gxddh {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_close {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_left {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap color_storm_crush {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap connect {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap device_mobile {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap device_monitor {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap disconnect {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap icon_delete {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap icon_download_32px {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap icon_edit {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap icon_open {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap icon_statistics {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap icon_transfer {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap input5 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap jiahao1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap jt {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap kjheom {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap liuyexingyun_logo_bg {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap mix_safety_tips {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap nazhe {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap nazhe1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap nazhe2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap nazhe3 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap qq {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap quanbu {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap saoyisaomiaoerweima {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap screw {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap setting2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap shezhi {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap sm {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap sm1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap sm11 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap sm2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap sys_trans {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap filterSysStartup_0 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap filterSysStartup_1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap filterSysStartup_2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap filterSysStartup_3 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap filterSysStartup_4 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap Load8 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap Load9 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap Load10 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap Load11 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_about_nor {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_about_press {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_advanced_nor {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_advanced_press {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_close_press {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_enter_addroom_press {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_exit_addroom_normal {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_join_nor {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_left_enter_addroom_normal {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_left_exit_addroom_normal {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_left_nor {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_left_press {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_normal_addroom_normal {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_normal_addroom_press {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_right_close_nor {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_right_close_press {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_right_nor {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_right_press {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_roomlist_blank_press {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_setting_bg1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_setting_bg2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_share_nor {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap btn_share_press {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap close_x_normal {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap close_x_press {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap createroom_bg {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap fengexian {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap fengexian45 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap investor_bg {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap logout_normal {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap mihui {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap myexit {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap new_cancle_btn {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap new_connect {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap new_enter {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap new_scan {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap tp {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap medium {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap large {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap ico {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap share_cursor {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap bg_touming {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap cencel_was {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap ceshi {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap ceshi2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap dantiaoxian {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap ds1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap dsc_0701 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap dsc_0702 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap dsc_0703 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap dsc_0705 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap duoguangmei {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap erweidima {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap erweima {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap file_hehudongshan {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gdm4 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gdm5 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gyg {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz11 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz111 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz12 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz121 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz13 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz131 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz132 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz133 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz14 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz141 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz142 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz143 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz15 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz151 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz152 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz153 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz16 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz161 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz162 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz163 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz17 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz171 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz172 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz173 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz20 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz21 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz4 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz41 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz42 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz43 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz5 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz51 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz52 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz53 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz54 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz55 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz61 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz62 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz63 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz64 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz65 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz71 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz72 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz73 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz74 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz75 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz81 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz82 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz83 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz84 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz86 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz91 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz92 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz93 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz94 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz95 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz96 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz97 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz98 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz99 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gzdd {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gzli {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gzweixin {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap g_xinhaoqiangxian1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap g_xinhaoqiangxian2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap g_xinhaoqiangxian3 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap g_xinhaoqiangxian4 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap g_xinhaoqiangxian5 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap guanyu_tuichu {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap guanyu_tuichu_anxia {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap gz8 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap huancun {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap hz {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap ikaodw {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap kongbaiquyu {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap logomall {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap logomall1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap login {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap lvlemohe {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap miyiedu {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap mix_2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap mogu_logo1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap mogu_logo2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap name {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap nazhe_blank {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap nazhe_file {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap nazhe_file_select {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Icon panda {
            get {
                return default(System.Drawing.Icon);
            }
        }
        
        internal static System.Drawing.Bitmap nazhe_folder {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap nazhe_folder_select {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap symbian_icon_folder {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap symbian_icon_folder_select {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap nazhe_vcard {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap nazhe_vcard_select {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap notification_bg {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap page1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap page1_enter {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap page1_misc {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap page1_misc_enter {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap page2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap page2_enter {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap pingmu {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap progressbar {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap qqHead {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap refresh1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap returna {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap returna2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap rigister {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap rigister1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap rp {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap RppDm_NoMoreHints {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap samsung1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap samsung2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap samsung3 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap save2 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap setting1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap shanchu {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap sharebtn {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap sharebtn1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap shareok {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap shareok1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap special_connect {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap special_enter {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static byte[] raw_data {
            get {
                return default(byte[]);
            }
        }
        
        internal static System.Drawing.Bitmap special_scan {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap submit {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap symbian_default_icon {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap erweidima1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap tc_fd_mvplyr_scrbr {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap tc_fd_app_icon48 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap verycd_48 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap weixin {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap weixin1 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap welcome {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_09 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_10 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_16 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_35e {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_35n {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_61 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_76 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_77 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_79 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_94 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_96 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_97 {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static System.Drawing.Bitmap p2p_v5_ui_stars {
            get {
                return default(System.Drawing.Bitmap);
            }
        }
        
        internal static byte[] weburl {
            get {
                return default(byte[]);
            }
        }
        
        internal static byte[] ver_expired {
            get {
                return (byte[])new global::System.Resources.ResourceManager(typeof(Resources)).GetObject("ver_expired");
            }
        }
        
        internal static byte[] ver_ok {
            get {
                return (byte[])new global::System.Resources.ResourceManager(typeof(Resources)).GetObject("ver_ok");
            }
        }
        
        static Resources() {
            resourceCache = new global::System.Collections.Generic.Dictionary<string, object>();
        }
    }
}
#pragma warning restore 1591

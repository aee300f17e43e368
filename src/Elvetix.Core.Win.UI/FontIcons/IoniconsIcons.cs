/*
 * Holds a fixed table of named icon entries for a glyph-based icon set, with no methods and no
 * logic of its own. Each public static field pairs a hyphenated name string with a single char and
 * hands both to the IconValue constructor. Callers read a field such as IoniconsIcons.ion_home and
 * pass the resulting IconValue on to whatever resolves or draws icons. No call order is needed,
 * because C# runs every static field initializer of the class before any of its fields is first
 * read.
 */
namespace Elvetix.Core.Win.UI.FontIcons;

/// <summary>
/// Being static, the class can't be instantiated and only groups the 733 fields declared below, one
/// per line. In each entry the field name is the string argument with its hyphens turned into
/// underscores, because hyphens are not legal in a C# identifier: ion-android-add becomes
/// ion_android_add. The entries are sorted by name, not by character value, so neighbouring lines
/// often carry values that jump back and forth. A new entry goes in its name slot, and its char has
/// to be copied from the icon font's own mapping rather than derived from a neighbour.
/// </summary>
public static class IoniconsIcons
{
    public static IconValue ion_alert = new IconValue("ion-alert", '\uF101');
    public static IconValue ion_alert_circled = new IconValue("ion-alert-circled", '\uF100');
    public static IconValue ion_android_add = new IconValue("ion-android-add", '\uF2C7');
    public static IconValue ion_android_add_circle = new IconValue("ion-android-add-circle", '\uF359');
    public static IconValue ion_android_alarm_clock = new IconValue("ion-android-alarm-clock", '\uF35A');
    public static IconValue ion_android_alert = new IconValue("ion-android-alert", '\uF35B');
    public static IconValue ion_android_apps = new IconValue("ion-android-apps", '\uF35C');
    public static IconValue ion_android_archive = new IconValue("ion-android-archive", '\uF2C9');
    public static IconValue ion_android_arrow_back = new IconValue("ion-android-arrow-back", '\uF2CA');
    public static IconValue ion_android_arrow_down = new IconValue("ion-android-arrow-down", '\uF35D');
    /// <summary>
    /// The four drop-arrow directions come in pairs, and within each pair the _circle variant holds
    /// the lower value by exactly one. Here dropdown is F35F and dropdown_circle is F35E, then
    /// dropleft is F361 with its circle at F360, and so on up to dropup at F365 and F364. The
    /// pattern holds for these eight lines. It is not a rule of the table, so it should not be used
    /// to compute other entries.
    /// </summary>
    public static IconValue ion_android_arrow_dropdown = new IconValue("ion-android-arrow-dropdown", '\uF35F');
    public static IconValue ion_android_arrow_dropdown_circle = new IconValue("ion-android-arrow-dropdown-circle", '\uF35E');
    public static IconValue ion_android_arrow_dropleft = new IconValue("ion-android-arrow-dropleft", '\uF361');
    public static IconValue ion_android_arrow_dropleft_circle = new IconValue("ion-android-arrow-dropleft-circle", '\uF360');
    public static IconValue ion_android_arrow_dropright = new IconValue("ion-android-arrow-dropright", '\uF363');
    public static IconValue ion_android_arrow_dropright_circle = new IconValue("ion-android-arrow-dropright-circle", '\uF362');
    public static IconValue ion_android_arrow_dropup = new IconValue("ion-android-arrow-dropup", '\uF365');
    public static IconValue ion_android_arrow_dropup_circle = new IconValue("ion-android-arrow-dropup-circle", '\uF364');
    /// <summary>
    /// ion_android_arrow_forward sits at F30F, far from its sibling ion_android_arrow_back at F2CA
    /// and from the android up and down arrows at F366 and F35D. Entries with matching words can
    /// therefore land in unrelated parts of the range. Code that flips between back and forward has
    /// to select the two fields by name; it can't offset one value from the other.
    /// </summary>
    public static IconValue ion_android_arrow_forward = new IconValue("ion-android-arrow-forward", '\uF30F');
    public static IconValue ion_android_arrow_up = new IconValue("ion-android-arrow-up", '\uF366');
    public static IconValue ion_android_attach = new IconValue("ion-android-attach", '\uF367');
    public static IconValue ion_android_bar = new IconValue("ion-android-bar", '\uF368');
    public static IconValue ion_android_bicycle = new IconValue("ion-android-bicycle", '\uF369');
    public static IconValue ion_android_boat = new IconValue("ion-android-boat", '\uF36A');
    public static IconValue ion_android_bookmark = new IconValue("ion-android-bookmark", '\uF36B');
    public static IconValue ion_android_bulb = new IconValue("ion-android-bulb", '\uF36C');
    public static IconValue ion_android_bus = new IconValue("ion-android-bus", '\uF36D');
    public static IconValue ion_android_calendar = new IconValue("ion-android-calendar", '\uF2D1');
    public static IconValue ion_android_call = new IconValue("ion-android-call", '\uF2D2');
    public static IconValue ion_android_camera = new IconValue("ion-android-camera", '\uF2D3');
    public static IconValue ion_android_cancel = new IconValue("ion-android-cancel", '\uF36E');
    public static IconValue ion_android_car = new IconValue("ion-android-car", '\uF36F');
    public static IconValue ion_android_cart = new IconValue("ion-android-cart", '\uF370');
    public static IconValue ion_android_chat = new IconValue("ion-android-chat", '\uF2D4');
    /// <summary>
    /// Four checkbox entries follow, with values F374, F371, F373 and F372 in name order. The plain
    /// checkbox is highest and checkbox_blank is lowest, and the two outline forms sit between them
    /// in reverse of their listed order. Each name is a separate glyph, so code showing a checked
    /// or unchecked state has to pick one of these fields explicitly.
    /// </summary>
    public static IconValue ion_android_checkbox = new IconValue("ion-android-checkbox", '\uF374');
    public static IconValue ion_android_checkbox_blank = new IconValue("ion-android-checkbox-blank", '\uF371');
    public static IconValue ion_android_checkbox_outline = new IconValue("ion-android-checkbox-outline", '\uF373');
    public static IconValue ion_android_checkbox_outline_blank = new IconValue("ion-android-checkbox-outline-blank", '\uF372');
    public static IconValue ion_android_checkmark_circle = new IconValue("ion-android-checkmark-circle", '\uF375');
    public static IconValue ion_android_clipboard = new IconValue("ion-android-clipboard", '\uF376');
    public static IconValue ion_android_close = new IconValue("ion-android-close", '\uF2D7');
    /// <summary>
    /// The four cloud entries run F37A for the plain cloud, then F377, F378 and F379 for circle,
    /// done and outline. Here the base name carries the highest value and its variants fill the
    /// three values just below it in name order. That differs from the drop-arrow pairs above,
    /// which is one more reason the table is read line by line rather than by formula.
    /// </summary>
    public static IconValue ion_android_cloud = new IconValue("ion-android-cloud", '\uF37A');
    public static IconValue ion_android_cloud_circle = new IconValue("ion-android-cloud-circle", '\uF377');
    public static IconValue ion_android_cloud_done = new IconValue("ion-android-cloud-done", '\uF378');
    public static IconValue ion_android_cloud_outline = new IconValue("ion-android-cloud-outline", '\uF379');
    public static IconValue ion_android_color_palette = new IconValue("ion-android-color-palette", '\uF37B');
    public static IconValue ion_android_compass = new IconValue("ion-android-compass", '\uF37C');
    public static IconValue ion_android_contact = new IconValue("ion-android-contact", '\uF2D8');
    public static IconValue ion_android_contacts = new IconValue("ion-android-contacts", '\uF2D9');
    public static IconValue ion_android_contract = new IconValue("ion-android-contract", '\uF37D');
    public static IconValue ion_android_create = new IconValue("ion-android-create", '\uF37E');
    public static IconValue ion_android_delete = new IconValue("ion-android-delete", '\uF37F');
    public static IconValue ion_android_desktop = new IconValue("ion-android-desktop", '\uF380');
    public static IconValue ion_android_document = new IconValue("ion-android-document", '\uF381');
    /// <summary>
    /// done_all (F382) sorts after done (F383) yet holds the lower value. Both are distinct glyphs,
    /// not aliases, so a single check icon and a double check icon are two separate fields a caller
    /// must choose between.
    /// </summary>
    public static IconValue ion_android_done = new IconValue("ion-android-done", '\uF383');
    public static IconValue ion_android_done_all = new IconValue("ion-android-done-all", '\uF382');
    public static IconValue ion_android_download = new IconValue("ion-android-download", '\uF2DD');
    public static IconValue ion_android_drafts = new IconValue("ion-android-drafts", '\uF384');
    public static IconValue ion_android_exit = new IconValue("ion-android-exit", '\uF385');
    public static IconValue ion_android_expand = new IconValue("ion-android-expand", '\uF386');
    /// <summary>
    /// Favorite follows the variant-one-below pattern: favorite is F388 and favorite_outline is
    /// F387. The same spacing appears in many pairs across the table, but each entry here stores
    /// its own literal. Nothing keeps a pair in step if one value is ever changed.
    /// </summary>
    public static IconValue ion_android_favorite = new IconValue("ion-android-favorite", '\uF388');
    public static IconValue ion_android_favorite_outline = new IconValue("ion-android-favorite-outline", '\uF387');
    public static IconValue ion_android_film = new IconValue("ion-android-film", '\uF389');
    public static IconValue ion_android_folder = new IconValue("ion-android-folder", '\uF2E0');
    public static IconValue ion_android_folder_open = new IconValue("ion-android-folder-open", '\uF38A');
    public static IconValue ion_android_funnel = new IconValue("ion-android-funnel", '\uF38B');
    public static IconValue ion_android_globe = new IconValue("ion-android-globe", '\uF38C');
    public static IconValue ion_android_hand = new IconValue("ion-android-hand", '\uF2E3');
    public static IconValue ion_android_hangout = new IconValue("ion-android-hangout", '\uF38D');
    public static IconValue ion_android_happy = new IconValue("ion-android-happy", '\uF38E');
    public static IconValue ion_android_home = new IconValue("ion-android-home", '\uF38F');
    public static IconValue ion_android_image = new IconValue("ion-android-image", '\uF2E4');
    public static IconValue ion_android_laptop = new IconValue("ion-android-laptop", '\uF390');
    public static IconValue ion_android_list = new IconValue("ion-android-list", '\uF391');
    public static IconValue ion_android_locate = new IconValue("ion-android-locate", '\uF2E9');
    public static IconValue ion_android_lock = new IconValue("ion-android-lock", '\uF392');
    public static IconValue ion_android_mail = new IconValue("ion-android-mail", '\uF2EB');
    public static IconValue ion_android_map = new IconValue("ion-android-map", '\uF393');
    public static IconValue ion_android_menu = new IconValue("ion-android-menu", '\uF394');
    public static IconValue ion_android_microphone = new IconValue("ion-android-microphone", '\uF2EC');
    public static IconValue ion_android_microphone_off = new IconValue("ion-android-microphone-off", '\uF395');
    public static IconValue ion_android_more_horizontal = new IconValue("ion-android-more-horizontal", '\uF396');
    public static IconValue ion_android_more_vertical = new IconValue("ion-android-more-vertical", '\uF397');
    public static IconValue ion_android_navigate = new IconValue("ion-android-navigate", '\uF398');
    /// <summary>
    /// The three notification entries are notifications at F39B, notifications_none at F399 and
    /// notifications_off at F39A. Read in name order that gives high, low, middle, so a state enum
    /// mapped onto these glyphs can't rely on the values being ascending or consecutive.
    /// </summary>
    public static IconValue ion_android_notifications = new IconValue("ion-android-notifications", '\uF39B');
    public static IconValue ion_android_notifications_none = new IconValue("ion-android-notifications-none", '\uF399');
    public static IconValue ion_android_notifications_off = new IconValue("ion-android-notifications-off", '\uF39A');
    public static IconValue ion_android_open = new IconValue("ion-android-open", '\uF39C');
    public static IconValue ion_android_options = new IconValue("ion-android-options", '\uF39D');
    public static IconValue ion_android_people = new IconValue("ion-android-people", '\uF39E');
    public static IconValue ion_android_person = new IconValue("ion-android-person", '\uF3A0');
    public static IconValue ion_android_person_add = new IconValue("ion-android-person-add", '\uF39F');
    public static IconValue ion_android_phone_landscape = new IconValue("ion-android-phone-landscape", '\uF3A1');
    public static IconValue ion_android_phone_portrait = new IconValue("ion-android-phone-portrait", '\uF3A2');
    public static IconValue ion_android_pin = new IconValue("ion-android-pin", '\uF3A3');
    public static IconValue ion_android_plane = new IconValue("ion-android-plane", '\uF3A4');
    public static IconValue ion_android_playstore = new IconValue("ion-android-playstore", '\uF2F0');
    public static IconValue ion_android_print = new IconValue("ion-android-print", '\uF3A5');
    /// <summary>
    /// The radio button pair gives off the lower value, F3A6, and on the higher, F3A7. That runs
    /// against the outline-one-below habit seen in the favorite pair. Code that maps a bool to one
    /// of these should pick the field with a conditional and never add the bool to a base value.
    /// </summary>
    public static IconValue ion_android_radio_button_off = new IconValue("ion-android-radio-button-off", '\uF3A6');
    public static IconValue ion_android_radio_button_on = new IconValue("ion-android-radio-button-on", '\uF3A7');
    public static IconValue ion_android_refresh = new IconValue("ion-android-refresh", '\uF3A8');
    public static IconValue ion_android_remove = new IconValue("ion-android-remove", '\uF2F4');
    public static IconValue ion_android_remove_circle = new IconValue("ion-android-remove-circle", '\uF3A9');
    public static IconValue ion_android_restaurant = new IconValue("ion-android-restaurant", '\uF3AA');
    public static IconValue ion_android_sad = new IconValue("ion-android-sad", '\uF3AB');
    public static IconValue ion_android_search = new IconValue("ion-android-search", '\uF2F5');
    public static IconValue ion_android_send = new IconValue("ion-android-send", '\uF2F6');
    public static IconValue ion_android_settings = new IconValue("ion-android-settings", '\uF2F7');
    public static IconValue ion_android_share = new IconValue("ion-android-share", '\uF2F8');
    public static IconValue ion_android_share_alt = new IconValue("ion-android-share-alt", '\uF3AC');
    /// <summary>
    /// The android star entries are not adjacent in value. star is F2FC, star_half is F3AD and
    /// star_outline is F3AE, so a rating display that mixes full, half and empty stars needs all
    /// three fields. The ion_ios_star set further down uses different values again.
    /// </summary>
    public static IconValue ion_android_star = new IconValue("ion-android-star", '\uF2FC');
    public static IconValue ion_android_star_half = new IconValue("ion-android-star-half", '\uF3AD');
    public static IconValue ion_android_star_outline = new IconValue("ion-android-star-outline", '\uF3AE');
    public static IconValue ion_android_stopwatch = new IconValue("ion-android-stopwatch", '\uF2FD');
    public static IconValue ion_android_subway = new IconValue("ion-android-subway", '\uF3AF');
    public static IconValue ion_android_sunny = new IconValue("ion-android-sunny", '\uF3B0');
    public static IconValue ion_android_sync = new IconValue("ion-android-sync", '\uF3B1');
    public static IconValue ion_android_textsms = new IconValue("ion-android-textsms", '\uF3B2');
    public static IconValue ion_android_time = new IconValue("ion-android-time", '\uF3B3');
    public static IconValue ion_android_train = new IconValue("ion-android-train", '\uF3B4');
    public static IconValue ion_android_unlock = new IconValue("ion-android-unlock", '\uF3B5');
    public static IconValue ion_android_upload = new IconValue("ion-android-upload", '\uF3B6');
    /// <summary>
    /// The four volume entries down, mute, off and up hold the consecutive values F3B7 to F3BA, and
    /// here name order and value order agree. This run is one of the few places where that happens.
    /// </summary>
    public static IconValue ion_android_volume_down = new IconValue("ion-android-volume-down", '\uF3B7');
    public static IconValue ion_android_volume_mute = new IconValue("ion-android-volume-mute", '\uF3B8');
    public static IconValue ion_android_volume_off = new IconValue("ion-android-volume-off", '\uF3B9');
    public static IconValue ion_android_volume_up = new IconValue("ion-android-volume-up", '\uF3BA');
    public static IconValue ion_android_walk = new IconValue("ion-android-walk", '\uF3BB');
    public static IconValue ion_android_warning = new IconValue("ion-android-warning", '\uF3BC');
    public static IconValue ion_android_watch = new IconValue("ion-android-watch", '\uF3BD');
    public static IconValue ion_android_wifi = new IconValue("ion-android-wifi", '\uF305');
    public static IconValue ion_aperture = new IconValue("ion-aperture", '\uF313');
    public static IconValue ion_archive = new IconValue("ion-archive", '\uF102');
    /// <summary>
    /// The twelve lettered arrows from here to ion_arrow_up_c use the consecutive values F103
    /// through F10E. They go in three-letter groups per direction: down F103 to F105, left F106 to
    /// F108, right F109 to F10B, up F10C to F10E. The name order matches the value order across the
    /// whole run, but the graph, move, return and similar arrow names sorted among them break into
    /// other blocks such as F25E to F268.
    /// </summary>
    public static IconValue ion_arrow_down_a = new IconValue("ion-arrow-down-a", '\uF103');
    public static IconValue ion_arrow_down_b = new IconValue("ion-arrow-down-b", '\uF104');
    public static IconValue ion_arrow_down_c = new IconValue("ion-arrow-down-c", '\uF105');
    /// <summary>
    /// ion_arrow_expand at F25E and the four graph arrows after it at F25F to F262 are consecutive,
    /// and the move, resize, return, shrink and swap arrows further down continue that block up to
    /// F268. Because these are interleaved by name with the F10x lettered arrows, reading the lines
    /// in order alternates between the two blocks.
    /// </summary>
    public static IconValue ion_arrow_expand = new IconValue("ion-arrow-expand", '\uF25E');
    public static IconValue ion_arrow_graph_down_left = new IconValue("ion-arrow-graph-down-left", '\uF25F');
    public static IconValue ion_arrow_graph_down_right = new IconValue("ion-arrow-graph-down-right", '\uF260');
    public static IconValue ion_arrow_graph_up_left = new IconValue("ion-arrow-graph-up-left", '\uF261');
    public static IconValue ion_arrow_graph_up_right = new IconValue("ion-arrow-graph-up-right", '\uF262');
    public static IconValue ion_arrow_left_a = new IconValue("ion-arrow-left-a", '\uF106');
    public static IconValue ion_arrow_left_b = new IconValue("ion-arrow-left-b", '\uF107');
    public static IconValue ion_arrow_left_c = new IconValue("ion-arrow-left-c", '\uF108');
    public static IconValue ion_arrow_move = new IconValue("ion-arrow-move", '\uF263');
    public static IconValue ion_arrow_resize = new IconValue("ion-arrow-resize", '\uF264');
    public static IconValue ion_arrow_return_left = new IconValue("ion-arrow-return-left", '\uF265');
    public static IconValue ion_arrow_return_right = new IconValue("ion-arrow-return-right", '\uF266');
    public static IconValue ion_arrow_right_a = new IconValue("ion-arrow-right-a", '\uF109');
    public static IconValue ion_arrow_right_b = new IconValue("ion-arrow-right-b", '\uF10A');
    public static IconValue ion_arrow_right_c = new IconValue("ion-arrow-right-c", '\uF10B');
    public static IconValue ion_arrow_shrink = new IconValue("ion-arrow-shrink", '\uF267');
    public static IconValue ion_arrow_swap = new IconValue("ion-arrow-swap", '\uF268');
    public static IconValue ion_arrow_up_a = new IconValue("ion-arrow-up-a", '\uF10C');
    public static IconValue ion_arrow_up_b = new IconValue("ion-arrow-up-b", '\uF10D');
    public static IconValue ion_arrow_up_c = new IconValue("ion-arrow-up-c", '\uF10E');
    public static IconValue ion_asterisk = new IconValue("ion-asterisk", '\uF314');
    public static IconValue ion_at = new IconValue("ion-at", '\uF10F');
    public static IconValue ion_backspace = new IconValue("ion-backspace", '\uF3BF');
    public static IconValue ion_backspace_outline = new IconValue("ion-backspace-outline", '\uF3BE');
    public static IconValue ion_bag = new IconValue("ion-bag", '\uF110');
    /// <summary>
    /// The five battery entries, charging, empty, full, half and low, hold F111 to F115. Name order
    /// and value order agree, so F111 is charging and F115 is low. A battery gauge still has to
    /// choose the field itself, since the names describe states rather than a level scale.
    /// </summary>
    public static IconValue ion_battery_charging = new IconValue("ion-battery-charging", '\uF111');
    public static IconValue ion_battery_empty = new IconValue("ion-battery-empty", '\uF112');
    public static IconValue ion_battery_full = new IconValue("ion-battery-full", '\uF113');
    public static IconValue ion_battery_half = new IconValue("ion-battery-half", '\uF114');
    public static IconValue ion_battery_low = new IconValue("ion-battery-low", '\uF115');
    public static IconValue ion_beaker = new IconValue("ion-beaker", '\uF269');
    public static IconValue ion_beer = new IconValue("ion-beer", '\uF26A');
    public static IconValue ion_bluetooth = new IconValue("ion-bluetooth", '\uF116');
    public static IconValue ion_bonfire = new IconValue("ion-bonfire", '\uF315');
    public static IconValue ion_bookmark = new IconValue("ion-bookmark", '\uF26B');
    public static IconValue ion_bowtie = new IconValue("ion-bowtie", '\uF3C0');
    public static IconValue ion_briefcase = new IconValue("ion-briefcase", '\uF26C');
    public static IconValue ion_bug = new IconValue("ion-bug", '\uF2BE');
    public static IconValue ion_calculator = new IconValue("ion-calculator", '\uF26D');
    public static IconValue ion_calendar = new IconValue("ion-calendar", '\uF117');
    public static IconValue ion_camera = new IconValue("ion-camera", '\uF118');
    public static IconValue ion_card = new IconValue("ion-card", '\uF119');
    public static IconValue ion_cash = new IconValue("ion-cash", '\uF316');
    /// <summary>
    /// Each chat entry with a _working suffix sits one value below its base: chatbox is F11B with
    /// chatbox_working at F11A, and chatbubble is F11E with chatbubble_working at F11D. The plural
    /// forms chatboxes (F11C) and chatbubbles (F11F) are separate glyphs placed just after each
    /// pair.
    /// </summary>
    public static IconValue ion_chatbox = new IconValue("ion-chatbox", '\uF11B');
    public static IconValue ion_chatbox_working = new IconValue("ion-chatbox-working", '\uF11A');
    public static IconValue ion_chatboxes = new IconValue("ion-chatboxes", '\uF11C');
    public static IconValue ion_chatbubble = new IconValue("ion-chatbubble", '\uF11E');
    public static IconValue ion_chatbubble_working = new IconValue("ion-chatbubble-working", '\uF11D');
    public static IconValue ion_chatbubbles = new IconValue("ion-chatbubbles", '\uF11F');
    /// <summary>
    /// The checkmark trio shows a repeated shape in the base set. The plain name holds the highest
    /// value (F122), _circled holds two below (F120) and _round one below (F121). close (F12A,
    /// F128, F129), minus (F209, F207, F208) and plus (F218, F216, F217) are laid out the same way.
    /// </summary>
    public static IconValue ion_checkmark = new IconValue("ion-checkmark", '\uF122');
    public static IconValue ion_checkmark_circled = new IconValue("ion-checkmark-circled", '\uF120');
    public static IconValue ion_checkmark_round = new IconValue("ion-checkmark-round", '\uF121');
    /// <summary>
    /// The four chevrons down, left, right and up use F123 to F126 in that order. They directly
    /// follow the checkmark trio's block, so the values run on from the checkmark values without a
    /// gap.
    /// </summary>
    public static IconValue ion_chevron_down = new IconValue("ion-chevron-down", '\uF123');
    public static IconValue ion_chevron_left = new IconValue("ion-chevron-left", '\uF124');
    public static IconValue ion_chevron_right = new IconValue("ion-chevron-right", '\uF125');
    public static IconValue ion_chevron_up = new IconValue("ion-chevron-up", '\uF126');
    public static IconValue ion_clipboard = new IconValue("ion-clipboard", '\uF127');
    public static IconValue ion_clock = new IconValue("ion-clock", '\uF26E');
    public static IconValue ion_close = new IconValue("ion-close", '\uF12A');
    public static IconValue ion_close_circled = new IconValue("ion-close-circled", '\uF128');
    public static IconValue ion_close_round = new IconValue("ion-close-round", '\uF129');
    public static IconValue ion_closed_captioning = new IconValue("ion-closed-captioning", '\uF317');
    public static IconValue ion_cloud = new IconValue("ion-cloud", '\uF12B');
    /// <summary>
    /// ion_code holds F271, while code_download and code_working sit just below at F26F and F270.
    /// Alphabetical order places the base first even though it is the highest of the three.
    /// </summary>
    public static IconValue ion_code = new IconValue("ion-code", '\uF271');
    public static IconValue ion_code_download = new IconValue("ion-code-download", '\uF26F');
    public static IconValue ion_code_working = new IconValue("ion-code-working", '\uF270');
    public static IconValue ion_coffee = new IconValue("ion-coffee", '\uF272');
    public static IconValue ion_compass = new IconValue("ion-compass", '\uF273');
    public static IconValue ion_compose = new IconValue("ion-compose", '\uF12C');
    public static IconValue ion_connection_bars = new IconValue("ion-connection-bars", '\uF274');
    public static IconValue ion_contrast = new IconValue("ion-contrast", '\uF275');
    public static IconValue ion_crop = new IconValue("ion-crop", '\uF3C1');
    public static IconValue ion_cube = new IconValue("ion-cube", '\uF318');
    public static IconValue ion_disc = new IconValue("ion-disc", '\uF12D');
    public static IconValue ion_document = new IconValue("ion-document", '\uF12F');
    public static IconValue ion_document_text = new IconValue("ion-document-text", '\uF12E');
    public static IconValue ion_drag = new IconValue("ion-drag", '\uF130');
    public static IconValue ion_earth = new IconValue("ion-earth", '\uF276');
    public static IconValue ion_easel = new IconValue("ion-easel", '\uF3C2');
    public static IconValue ion_edit = new IconValue("ion-edit", '\uF2BF');
    public static IconValue ion_egg = new IconValue("ion-egg", '\uF277');
    public static IconValue ion_eject = new IconValue("ion-eject", '\uF131');
    public static IconValue ion_email = new IconValue("ion-email", '\uF132');
    public static IconValue ion_email_unread = new IconValue("ion-email-unread", '\uF3C3');
    public static IconValue ion_erlenmeyer_flask = new IconValue("ion-erlenmeyer-flask", '\uF3C5');
    public static IconValue ion_erlenmeyer_flask_bubbles = new IconValue("ion-erlenmeyer-flask-bubbles", '\uF3C4');
    /// <summary>
    /// ion_eye (F133) and ion_eye_disabled (F306) are far apart in value, unlike most base and
    /// variant pairs in this set. A show-or-hide toggle therefore needs both fields; no arithmetic
    /// on one value produces the other.
    /// </summary>
    public static IconValue ion_eye = new IconValue("ion-eye", '\uF133');
    public static IconValue ion_eye_disabled = new IconValue("ion-eye-disabled", '\uF306');
    public static IconValue ion_female = new IconValue("ion-female", '\uF278');
    public static IconValue ion_filing = new IconValue("ion-filing", '\uF134');
    public static IconValue ion_film_marker = new IconValue("ion-film-marker", '\uF135');
    public static IconValue ion_fireball = new IconValue("ion-fireball", '\uF319');
    public static IconValue ion_flag = new IconValue("ion-flag", '\uF279');
    public static IconValue ion_flame = new IconValue("ion-flame", '\uF31A');
    public static IconValue ion_flash = new IconValue("ion-flash", '\uF137');
    public static IconValue ion_flash_off = new IconValue("ion-flash-off", '\uF136');
    public static IconValue ion_folder = new IconValue("ion-folder", '\uF139');
    public static IconValue ion_fork = new IconValue("ion-fork", '\uF27A');
    public static IconValue ion_fork_repo = new IconValue("ion-fork-repo", '\uF2C0');
    public static IconValue ion_forward = new IconValue("ion-forward", '\uF13A');
    public static IconValue ion_funnel = new IconValue("ion-funnel", '\uF31B');
    /// <summary>
    /// ion_gear_a and ion_gear_b are two distinct glyphs at F13D and F13E. The letter suffixes only
    /// tell variants apart and carry no other meaning in this code, as with the mic, load, ribbon
    /// and trash letter groups further down.
    /// </summary>
    public static IconValue ion_gear_a = new IconValue("ion-gear-a", '\uF13D');
    public static IconValue ion_gear_b = new IconValue("ion-gear-b", '\uF13E');
    public static IconValue ion_grid = new IconValue("ion-grid", '\uF13F');
    public static IconValue ion_hammer = new IconValue("ion-hammer", '\uF27B');
    public static IconValue ion_happy = new IconValue("ion-happy", '\uF31C');
    public static IconValue ion_happy_outline = new IconValue("ion-happy-outline", '\uF3C6');
    public static IconValue ion_headphone = new IconValue("ion-headphone", '\uF140');
    public static IconValue ion_heart = new IconValue("ion-heart", '\uF141');
    public static IconValue ion_heart_broken = new IconValue("ion-heart-broken", '\uF31D');
    /// <summary>
    /// ion_help is F143, ion_help_circled is F142, and ion_help_buoy, sorted between them, is F27C
    /// in a different block. So adjacent lines in a group can come from unrelated parts of the
    /// range.
    /// </summary>
    public static IconValue ion_help = new IconValue("ion-help", '\uF143');
    public static IconValue ion_help_buoy = new IconValue("ion-help-buoy", '\uF27C');
    public static IconValue ion_help_circled = new IconValue("ion-help-circled", '\uF142');
    public static IconValue ion_home = new IconValue("ion-home", '\uF144');
    public static IconValue ion_icecream = new IconValue("ion-icecream", '\uF27D');
    public static IconValue ion_image = new IconValue("ion-image", '\uF147');
    public static IconValue ion_images = new IconValue("ion-images", '\uF148');
    public static IconValue ion_information = new IconValue("ion-information", '\uF14A');
    public static IconValue ion_information_circled = new IconValue("ion-information-circled", '\uF149');
    public static IconValue ion_ionic = new IconValue("ion-ionic", '\uF14B');
    /// <summary>
    /// The ion_ios_ entries begin here and run through ion_ios_world_outline. Most come in pairs in
    /// which the _outline variant holds the base value minus one, as with alarm at F3C8 and
    /// alarm_outline at F3C7. The pattern is common but not universal: see the ios cloud and circle
    /// entries below. Every entry still carries its own literal.
    /// </summary>
    public static IconValue ion_ios_alarm = new IconValue("ion-ios-alarm", '\uF3C8');
    public static IconValue ion_ios_alarm_outline = new IconValue("ion-ios-alarm-outline", '\uF3C7');
    public static IconValue ion_ios_albums = new IconValue("ion-ios-albums", '\uF3CA');
    public static IconValue ion_ios_albums_outline = new IconValue("ion-ios-albums-outline", '\uF3C9');
    public static IconValue ion_ios_americanfootball = new IconValue("ion-ios-americanfootball", '\uF3CC');
    public static IconValue ion_ios_americanfootball_outline = new IconValue("ion-ios-americanfootball-outline", '\uF3CB');
    public static IconValue ion_ios_analytics = new IconValue("ion-ios-analytics", '\uF3CE');
    public static IconValue ion_ios_analytics_outline = new IconValue("ion-ios-analytics-outline", '\uF3CD');
    /// <summary>
    /// The ten ios arrows from arrow_back to arrow_up use F3CF through F3D8 with no gaps, and their
    /// name order matches their value order. Unlike most ios entries they have no _outline
    /// companions.
    /// </summary>
    public static IconValue ion_ios_arrow_back = new IconValue("ion-ios-arrow-back", '\uF3CF');
    public static IconValue ion_ios_arrow_down = new IconValue("ion-ios-arrow-down", '\uF3D0');
    public static IconValue ion_ios_arrow_forward = new IconValue("ion-ios-arrow-forward", '\uF3D1');
    public static IconValue ion_ios_arrow_left = new IconValue("ion-ios-arrow-left", '\uF3D2');
    public static IconValue ion_ios_arrow_right = new IconValue("ion-ios-arrow-right", '\uF3D3');
    public static IconValue ion_ios_arrow_thin_down = new IconValue("ion-ios-arrow-thin-down", '\uF3D4');
    public static IconValue ion_ios_arrow_thin_left = new IconValue("ion-ios-arrow-thin-left", '\uF3D5');
    public static IconValue ion_ios_arrow_thin_right = new IconValue("ion-ios-arrow-thin-right", '\uF3D6');
    public static IconValue ion_ios_arrow_thin_up = new IconValue("ion-ios-arrow-thin-up", '\uF3D7');
    public static IconValue ion_ios_arrow_up = new IconValue("ion-ios-arrow-up", '\uF3D8');
    public static IconValue ion_ios_at = new IconValue("ion-ios-at", '\uF3DA');
    public static IconValue ion_ios_at_outline = new IconValue("ion-ios-at-outline", '\uF3D9');
    public static IconValue ion_ios_barcode = new IconValue("ion-ios-barcode", '\uF3DC');
    public static IconValue ion_ios_barcode_outline = new IconValue("ion-ios-barcode-outline", '\uF3DB');
    public static IconValue ion_ios_baseball = new IconValue("ion-ios-baseball", '\uF3DE');
    public static IconValue ion_ios_baseball_outline = new IconValue("ion-ios-baseball-outline", '\uF3DD');
    public static IconValue ion_ios_basketball = new IconValue("ion-ios-basketball", '\uF3E0');
    public static IconValue ion_ios_basketball_outline = new IconValue("ion-ios-basketball-outline", '\uF3DF');
    public static IconValue ion_ios_bell = new IconValue("ion-ios-bell", '\uF3E2');
    public static IconValue ion_ios_bell_outline = new IconValue("ion-ios-bell-outline", '\uF3E1');
    public static IconValue ion_ios_body = new IconValue("ion-ios-body", '\uF3E4');
    public static IconValue ion_ios_body_outline = new IconValue("ion-ios-body-outline", '\uF3E3');
    public static IconValue ion_ios_bolt = new IconValue("ion-ios-bolt", '\uF3E6');
    public static IconValue ion_ios_bolt_outline = new IconValue("ion-ios-bolt-outline", '\uF3E5');
    public static IconValue ion_ios_book = new IconValue("ion-ios-book", '\uF3E8');
    public static IconValue ion_ios_book_outline = new IconValue("ion-ios-book-outline", '\uF3E7');
    public static IconValue ion_ios_bookmarks = new IconValue("ion-ios-bookmarks", '\uF3EA');
    public static IconValue ion_ios_bookmarks_outline = new IconValue("ion-ios-bookmarks-outline", '\uF3E9');
    public static IconValue ion_ios_box = new IconValue("ion-ios-box", '\uF3EC');
    public static IconValue ion_ios_box_outline = new IconValue("ion-ios-box-outline", '\uF3EB');
    public static IconValue ion_ios_briefcase = new IconValue("ion-ios-briefcase", '\uF3EE');
    public static IconValue ion_ios_briefcase_outline = new IconValue("ion-ios-briefcase-outline", '\uF3ED');
    public static IconValue ion_ios_browsers = new IconValue("ion-ios-browsers", '\uF3F0');
    public static IconValue ion_ios_browsers_outline = new IconValue("ion-ios-browsers-outline", '\uF3EF');
    public static IconValue ion_ios_calculator = new IconValue("ion-ios-calculator", '\uF3F2');
    public static IconValue ion_ios_calculator_outline = new IconValue("ion-ios-calculator-outline", '\uF3F1');
    public static IconValue ion_ios_calendar = new IconValue("ion-ios-calendar", '\uF3F4');
    public static IconValue ion_ios_calendar_outline = new IconValue("ion-ios-calendar-outline", '\uF3F3');
    public static IconValue ion_ios_camera = new IconValue("ion-ios-camera", '\uF3F6');
    public static IconValue ion_ios_camera_outline = new IconValue("ion-ios-camera-outline", '\uF3F5');
    public static IconValue ion_ios_cart = new IconValue("ion-ios-cart", '\uF3F8');
    public static IconValue ion_ios_cart_outline = new IconValue("ion-ios-cart-outline", '\uF3F7');
    public static IconValue ion_ios_chatboxes = new IconValue("ion-ios-chatboxes", '\uF3FA');
    public static IconValue ion_ios_chatboxes_outline = new IconValue("ion-ios-chatboxes-outline", '\uF3F9');
    public static IconValue ion_ios_chatbubble = new IconValue("ion-ios-chatbubble", '\uF3FC');
    public static IconValue ion_ios_chatbubble_outline = new IconValue("ion-ios-chatbubble-outline", '\uF3FB');
    /// <summary>
    /// The ios checkmark trio repeats a three-way layout. The base name holds the highest value
    /// (F3FF), _empty holds two below (F3FD) and _outline one below (F3FE). The ios close, help,
    /// information, minus, plus and refresh entries follow the same spacing, for example plus at
    /// F48B, plus_empty at F489 and plus_outline at F48A.
    /// </summary>
    public static IconValue ion_ios_checkmark = new IconValue("ion-ios-checkmark", '\uF3FF');
    public static IconValue ion_ios_checkmark_empty = new IconValue("ion-ios-checkmark-empty", '\uF3FD');
    public static IconValue ion_ios_checkmark_outline = new IconValue("ion-ios-checkmark-outline", '\uF3FE');
    /// <summary>
    /// circle_filled (F400) and circle_outline (F401) have no plain base entry, and here the
    /// outline form holds the higher value. So the outline-minus-one habit of the ios pairs does
    /// not apply to this pair.
    /// </summary>
    public static IconValue ion_ios_circle_filled = new IconValue("ion-ios-circle-filled", '\uF400');
    public static IconValue ion_ios_circle_outline = new IconValue("ion-ios-circle-outline", '\uF401');
    public static IconValue ion_ios_clock = new IconValue("ion-ios-clock", '\uF403');
    public static IconValue ion_ios_clock_outline = new IconValue("ion-ios-clock-outline", '\uF402');
    public static IconValue ion_ios_close = new IconValue("ion-ios-close", '\uF406');
    public static IconValue ion_ios_close_empty = new IconValue("ion-ios-close-empty", '\uF404');
    public static IconValue ion_ios_close_outline = new IconValue("ion-ios-close-outline", '\uF405');
    /// <summary>
    /// ion_ios_cloud is F40C while cloud_outline is F409, three apart rather than one. The download
    /// and upload pairs fill F407 to F40B between them: F408 and F407 for download, F40B and F40A
    /// for upload. This group is a concrete case where computing a variant from its base would pick
    /// the wrong glyph.
    /// </summary>
    public static IconValue ion_ios_cloud = new IconValue("ion-ios-cloud", '\uF40C');
    public static IconValue ion_ios_cloud_download = new IconValue("ion-ios-cloud-download", '\uF408');
    public static IconValue ion_ios_cloud_download_outline = new IconValue("ion-ios-cloud-download-outline", '\uF407');
    public static IconValue ion_ios_cloud_outline = new IconValue("ion-ios-cloud-outline", '\uF409');
    public static IconValue ion_ios_cloud_upload = new IconValue("ion-ios-cloud-upload", '\uF40B');
    public static IconValue ion_ios_cloud_upload_outline = new IconValue("ion-ios-cloud-upload-outline", '\uF40A');
    public static IconValue ion_ios_cloudy = new IconValue("ion-ios-cloudy", '\uF410');
    public static IconValue ion_ios_cloudy_night = new IconValue("ion-ios-cloudy-night", '\uF40E');
    public static IconValue ion_ios_cloudy_night_outline = new IconValue("ion-ios-cloudy-night-outline", '\uF40D');
    public static IconValue ion_ios_cloudy_outline = new IconValue("ion-ios-cloudy-outline", '\uF40F');
    public static IconValue ion_ios_cog = new IconValue("ion-ios-cog", '\uF412');
    public static IconValue ion_ios_cog_outline = new IconValue("ion-ios-cog-outline", '\uF411');
    public static IconValue ion_ios_color_filter = new IconValue("ion-ios-color-filter", '\uF414');
    public static IconValue ion_ios_color_filter_outline = new IconValue("ion-ios-color-filter-outline", '\uF413');
    public static IconValue ion_ios_color_wand = new IconValue("ion-ios-color-wand", '\uF416');
    public static IconValue ion_ios_color_wand_outline = new IconValue("ion-ios-color-wand-outline", '\uF415');
    public static IconValue ion_ios_compose = new IconValue("ion-ios-compose", '\uF418');
    public static IconValue ion_ios_compose_outline = new IconValue("ion-ios-compose-outline", '\uF417');
    public static IconValue ion_ios_contact = new IconValue("ion-ios-contact", '\uF41A');
    public static IconValue ion_ios_contact_outline = new IconValue("ion-ios-contact-outline", '\uF419');
    public static IconValue ion_ios_copy = new IconValue("ion-ios-copy", '\uF41C');
    public static IconValue ion_ios_copy_outline = new IconValue("ion-ios-copy-outline", '\uF41B');
    /// <summary>
    /// Some ios variants use _strong instead of _outline. crop is F41E and crop_strong is F41D, and
    /// loop, pulse, search, settings and shuffle have _strong forms one value below their base as
    /// well. These are ordinary entries; the suffix is only part of the name string.
    /// </summary>
    public static IconValue ion_ios_crop = new IconValue("ion-ios-crop", '\uF41E');
    public static IconValue ion_ios_crop_strong = new IconValue("ion-ios-crop-strong", '\uF41D');
    public static IconValue ion_ios_download = new IconValue("ion-ios-download", '\uF420');
    public static IconValue ion_ios_download_outline = new IconValue("ion-ios-download-outline", '\uF41F');
    /// <summary>
    /// ion_ios_drag (F421) has no paired variant. Other ios entries that stand alone are
    /// musical_note, musical_notes, reload, snowy, volume_high and volume_low, and
    /// ion_ios_ionic_outline exists with no base. Code that builds a field name from a base plus a
    /// suffix would not find a matching field for these.
    /// </summary>
    public static IconValue ion_ios_drag = new IconValue("ion-ios-drag", '\uF421');
    public static IconValue ion_ios_email = new IconValue("ion-ios-email", '\uF423');
    public static IconValue ion_ios_email_outline = new IconValue("ion-ios-email-outline", '\uF422');
    public static IconValue ion_ios_eye = new IconValue("ion-ios-eye", '\uF425');
    public static IconValue ion_ios_eye_outline = new IconValue("ion-ios-eye-outline", '\uF424');
    public static IconValue ion_ios_fastforward = new IconValue("ion-ios-fastforward", '\uF427');
    public static IconValue ion_ios_fastforward_outline = new IconValue("ion-ios-fastforward-outline", '\uF426');
    public static IconValue ion_ios_filing = new IconValue("ion-ios-filing", '\uF429');
    public static IconValue ion_ios_filing_outline = new IconValue("ion-ios-filing-outline", '\uF428');
    public static IconValue ion_ios_film = new IconValue("ion-ios-film", '\uF42B');
    public static IconValue ion_ios_film_outline = new IconValue("ion-ios-film-outline", '\uF42A');
    public static IconValue ion_ios_flag = new IconValue("ion-ios-flag", '\uF42D');
    public static IconValue ion_ios_flag_outline = new IconValue("ion-ios-flag-outline", '\uF42C');
    public static IconValue ion_ios_flame = new IconValue("ion-ios-flame", '\uF42F');
    public static IconValue ion_ios_flame_outline = new IconValue("ion-ios-flame-outline", '\uF42E');
    public static IconValue ion_ios_flask = new IconValue("ion-ios-flask", '\uF431');
    public static IconValue ion_ios_flask_outline = new IconValue("ion-ios-flask-outline", '\uF430');
    public static IconValue ion_ios_flower = new IconValue("ion-ios-flower", '\uF433');
    public static IconValue ion_ios_flower_outline = new IconValue("ion-ios-flower-outline", '\uF432');
    public static IconValue ion_ios_folder = new IconValue("ion-ios-folder", '\uF435');
    public static IconValue ion_ios_folder_outline = new IconValue("ion-ios-folder-outline", '\uF434');
    public static IconValue ion_ios_football = new IconValue("ion-ios-football", '\uF437');
    public static IconValue ion_ios_football_outline = new IconValue("ion-ios-football-outline", '\uF436');
    public static IconValue ion_ios_game_controller_a = new IconValue("ion-ios-game-controller-a", '\uF439');
    public static IconValue ion_ios_game_controller_a_outline = new IconValue("ion-ios-game-controller-a-outline", '\uF438');
    public static IconValue ion_ios_game_controller_b = new IconValue("ion-ios-game-controller-b", '\uF43B');
    public static IconValue ion_ios_game_controller_b_outline = new IconValue("ion-ios-game-controller-b-outline", '\uF43A');
    public static IconValue ion_ios_gear = new IconValue("ion-ios-gear", '\uF43D');
    public static IconValue ion_ios_gear_outline = new IconValue("ion-ios-gear-outline", '\uF43C');
    public static IconValue ion_ios_glasses = new IconValue("ion-ios-glasses", '\uF43F');
    public static IconValue ion_ios_glasses_outline = new IconValue("ion-ios-glasses-outline", '\uF43E');
    public static IconValue ion_ios_grid_view = new IconValue("ion-ios-grid-view", '\uF441');
    public static IconValue ion_ios_grid_view_outline = new IconValue("ion-ios-grid-view-outline", '\uF440');
    public static IconValue ion_ios_heart = new IconValue("ion-ios-heart", '\uF443');
    public static IconValue ion_ios_heart_outline = new IconValue("ion-ios-heart-outline", '\uF442');
    public static IconValue ion_ios_help = new IconValue("ion-ios-help", '\uF446');
    public static IconValue ion_ios_help_empty = new IconValue("ion-ios-help-empty", '\uF444');
    public static IconValue ion_ios_help_outline = new IconValue("ion-ios-help-outline", '\uF445');
    public static IconValue ion_ios_home = new IconValue("ion-ios-home", '\uF448');
    public static IconValue ion_ios_home_outline = new IconValue("ion-ios-home-outline", '\uF447');
    public static IconValue ion_ios_infinite = new IconValue("ion-ios-infinite", '\uF44A');
    public static IconValue ion_ios_infinite_outline = new IconValue("ion-ios-infinite-outline", '\uF449');
    public static IconValue ion_ios_information = new IconValue("ion-ios-information", '\uF44D');
    public static IconValue ion_ios_information_empty = new IconValue("ion-ios-information-empty", '\uF44B');
    public static IconValue ion_ios_information_outline = new IconValue("ion-ios-information-outline", '\uF44C');
    public static IconValue ion_ios_ionic_outline = new IconValue("ion-ios-ionic-outline", '\uF44E');
    public static IconValue ion_ios_keypad = new IconValue("ion-ios-keypad", '\uF450');
    public static IconValue ion_ios_keypad_outline = new IconValue("ion-ios-keypad-outline", '\uF44F');
    public static IconValue ion_ios_lightbulb = new IconValue("ion-ios-lightbulb", '\uF452');
    public static IconValue ion_ios_lightbulb_outline = new IconValue("ion-ios-lightbulb-outline", '\uF451');
    public static IconValue ion_ios_list = new IconValue("ion-ios-list", '\uF454');
    public static IconValue ion_ios_list_outline = new IconValue("ion-ios-list-outline", '\uF453');
    public static IconValue ion_ios_location = new IconValue("ion-ios-location", '\uF456');
    public static IconValue ion_ios_location_outline = new IconValue("ion-ios-location-outline", '\uF455');
    public static IconValue ion_ios_locked = new IconValue("ion-ios-locked", '\uF458');
    public static IconValue ion_ios_locked_outline = new IconValue("ion-ios-locked-outline", '\uF457');
    public static IconValue ion_ios_loop = new IconValue("ion-ios-loop", '\uF45A');
    public static IconValue ion_ios_loop_strong = new IconValue("ion-ios-loop-strong", '\uF459');
    public static IconValue ion_ios_medical = new IconValue("ion-ios-medical", '\uF45C');
    public static IconValue ion_ios_medical_outline = new IconValue("ion-ios-medical-outline", '\uF45B');
    public static IconValue ion_ios_medkit = new IconValue("ion-ios-medkit", '\uF45E');
    public static IconValue ion_ios_medkit_outline = new IconValue("ion-ios-medkit-outline", '\uF45D');
    /// <summary>
    /// The ios mic entries are mic at F461, mic_off at F45F and mic_outline at F460. Like the
    /// three-way groups, the base holds the highest value, but the lowest slot here belongs to _off
    /// instead of _empty.
    /// </summary>
    public static IconValue ion_ios_mic = new IconValue("ion-ios-mic", '\uF461');
    public static IconValue ion_ios_mic_off = new IconValue("ion-ios-mic-off", '\uF45F');
    public static IconValue ion_ios_mic_outline = new IconValue("ion-ios-mic-outline", '\uF460');
    public static IconValue ion_ios_minus = new IconValue("ion-ios-minus", '\uF464');
    public static IconValue ion_ios_minus_empty = new IconValue("ion-ios-minus-empty", '\uF462');
    public static IconValue ion_ios_minus_outline = new IconValue("ion-ios-minus-outline", '\uF463');
    public static IconValue ion_ios_monitor = new IconValue("ion-ios-monitor", '\uF466');
    public static IconValue ion_ios_monitor_outline = new IconValue("ion-ios-monitor-outline", '\uF465');
    public static IconValue ion_ios_moon = new IconValue("ion-ios-moon", '\uF468');
    public static IconValue ion_ios_moon_outline = new IconValue("ion-ios-moon-outline", '\uF467');
    public static IconValue ion_ios_more = new IconValue("ion-ios-more", '\uF46A');
    public static IconValue ion_ios_more_outline = new IconValue("ion-ios-more-outline", '\uF469');
    /// <summary>
    /// musical_note (F46B) and musical_notes (F46C) are separate glyphs whose names differ only by
    /// a trailing s. Picking the wrong one compiles without complaint and changes only the image
    /// shown.
    /// </summary>
    public static IconValue ion_ios_musical_note = new IconValue("ion-ios-musical-note", '\uF46B');
    public static IconValue ion_ios_musical_notes = new IconValue("ion-ios-musical-notes", '\uF46C');
    public static IconValue ion_ios_navigate = new IconValue("ion-ios-navigate", '\uF46E');
    public static IconValue ion_ios_navigate_outline = new IconValue("ion-ios-navigate-outline", '\uF46D');
    public static IconValue ion_ios_nutrition = new IconValue("ion-ios-nutrition", '\uF470');
    public static IconValue ion_ios_nutrition_outline = new IconValue("ion-ios-nutrition-outline", '\uF46F');
    public static IconValue ion_ios_paper = new IconValue("ion-ios-paper", '\uF472');
    public static IconValue ion_ios_paper_outline = new IconValue("ion-ios-paper-outline", '\uF471');
    public static IconValue ion_ios_paperplane = new IconValue("ion-ios-paperplane", '\uF474');
    public static IconValue ion_ios_paperplane_outline = new IconValue("ion-ios-paperplane-outline", '\uF473');
    public static IconValue ion_ios_partlysunny = new IconValue("ion-ios-partlysunny", '\uF476');
    public static IconValue ion_ios_partlysunny_outline = new IconValue("ion-ios-partlysunny-outline", '\uF475');
    public static IconValue ion_ios_pause = new IconValue("ion-ios-pause", '\uF478');
    public static IconValue ion_ios_pause_outline = new IconValue("ion-ios-pause-outline", '\uF477');
    public static IconValue ion_ios_paw = new IconValue("ion-ios-paw", '\uF47A');
    public static IconValue ion_ios_paw_outline = new IconValue("ion-ios-paw-outline", '\uF479');
    public static IconValue ion_ios_people = new IconValue("ion-ios-people", '\uF47C');
    public static IconValue ion_ios_people_outline = new IconValue("ion-ios-people-outline", '\uF47B');
    public static IconValue ion_ios_person = new IconValue("ion-ios-person", '\uF47E');
    public static IconValue ion_ios_person_outline = new IconValue("ion-ios-person-outline", '\uF47D');
    public static IconValue ion_ios_personadd = new IconValue("ion-ios-personadd", '\uF480');
    public static IconValue ion_ios_personadd_outline = new IconValue("ion-ios-personadd-outline", '\uF47F');
    public static IconValue ion_ios_photos = new IconValue("ion-ios-photos", '\uF482');
    public static IconValue ion_ios_photos_outline = new IconValue("ion-ios-photos-outline", '\uF481');
    public static IconValue ion_ios_pie = new IconValue("ion-ios-pie", '\uF484');
    public static IconValue ion_ios_pie_outline = new IconValue("ion-ios-pie-outline", '\uF483');
    public static IconValue ion_ios_pint = new IconValue("ion-ios-pint", '\uF486');
    public static IconValue ion_ios_pint_outline = new IconValue("ion-ios-pint-outline", '\uF485');
    public static IconValue ion_ios_play = new IconValue("ion-ios-play", '\uF488');
    public static IconValue ion_ios_play_outline = new IconValue("ion-ios-play-outline", '\uF487');
    public static IconValue ion_ios_plus = new IconValue("ion-ios-plus", '\uF48B');
    public static IconValue ion_ios_plus_empty = new IconValue("ion-ios-plus-empty", '\uF489');
    public static IconValue ion_ios_plus_outline = new IconValue("ion-ios-plus-outline", '\uF48A');
    public static IconValue ion_ios_pricetag = new IconValue("ion-ios-pricetag", '\uF48D');
    public static IconValue ion_ios_pricetag_outline = new IconValue("ion-ios-pricetag-outline", '\uF48C');
    public static IconValue ion_ios_pricetags = new IconValue("ion-ios-pricetags", '\uF48F');
    public static IconValue ion_ios_pricetags_outline = new IconValue("ion-ios-pricetags-outline", '\uF48E');
    public static IconValue ion_ios_printer = new IconValue("ion-ios-printer", '\uF491');
    public static IconValue ion_ios_printer_outline = new IconValue("ion-ios-printer-outline", '\uF490');
    public static IconValue ion_ios_pulse = new IconValue("ion-ios-pulse", '\uF493');
    public static IconValue ion_ios_pulse_strong = new IconValue("ion-ios-pulse-strong", '\uF492');
    public static IconValue ion_ios_rainy = new IconValue("ion-ios-rainy", '\uF495');
    public static IconValue ion_ios_rainy_outline = new IconValue("ion-ios-rainy-outline", '\uF494');
    public static IconValue ion_ios_recording = new IconValue("ion-ios-recording", '\uF497');
    public static IconValue ion_ios_recording_outline = new IconValue("ion-ios-recording-outline", '\uF496');
    public static IconValue ion_ios_redo = new IconValue("ion-ios-redo", '\uF499');
    public static IconValue ion_ios_redo_outline = new IconValue("ion-ios-redo-outline", '\uF498');
    public static IconValue ion_ios_refresh = new IconValue("ion-ios-refresh", '\uF49C');
    public static IconValue ion_ios_refresh_empty = new IconValue("ion-ios-refresh-empty", '\uF49A');
    public static IconValue ion_ios_refresh_outline = new IconValue("ion-ios-refresh-outline", '\uF49B');
    public static IconValue ion_ios_reload = new IconValue("ion-ios-reload", '\uF49D');
    public static IconValue ion_ios_reverse_camera = new IconValue("ion-ios-reverse-camera", '\uF49F');
    public static IconValue ion_ios_reverse_camera_outline = new IconValue("ion-ios-reverse-camera-outline", '\uF49E');
    public static IconValue ion_ios_rewind = new IconValue("ion-ios-rewind", '\uF4A1');
    public static IconValue ion_ios_rewind_outline = new IconValue("ion-ios-rewind-outline", '\uF4A0');
    public static IconValue ion_ios_rose = new IconValue("ion-ios-rose", '\uF4A3');
    public static IconValue ion_ios_rose_outline = new IconValue("ion-ios-rose-outline", '\uF4A2');
    public static IconValue ion_ios_search = new IconValue("ion-ios-search", '\uF4A5');
    public static IconValue ion_ios_search_strong = new IconValue("ion-ios-search-strong", '\uF4A4');
    public static IconValue ion_ios_settings = new IconValue("ion-ios-settings", '\uF4A7');
    public static IconValue ion_ios_settings_strong = new IconValue("ion-ios-settings-strong", '\uF4A6');
    public static IconValue ion_ios_shuffle = new IconValue("ion-ios-shuffle", '\uF4A9');
    public static IconValue ion_ios_shuffle_strong = new IconValue("ion-ios-shuffle-strong", '\uF4A8');
    public static IconValue ion_ios_skipbackward = new IconValue("ion-ios-skipbackward", '\uF4AB');
    public static IconValue ion_ios_skipbackward_outline = new IconValue("ion-ios-skipbackward-outline", '\uF4AA');
    public static IconValue ion_ios_skipforward = new IconValue("ion-ios-skipforward", '\uF4AD');
    public static IconValue ion_ios_skipforward_outline = new IconValue("ion-ios-skipforward-outline", '\uF4AC');
    public static IconValue ion_ios_snowy = new IconValue("ion-ios-snowy", '\uF4AE');
    public static IconValue ion_ios_speedometer = new IconValue("ion-ios-speedometer", '\uF4B0');
    public static IconValue ion_ios_speedometer_outline = new IconValue("ion-ios-speedometer-outline", '\uF4AF');
    /// <summary>
    /// The ios star set is star at F4B3, star_half at F4B1 and star_outline at F4B2. None of these
    /// values matches the android star fields, so mixing the two sets in one display mixes glyphs.
    /// </summary>
    public static IconValue ion_ios_star = new IconValue("ion-ios-star", '\uF4B3');
    public static IconValue ion_ios_star_half = new IconValue("ion-ios-star-half", '\uF4B1');
    public static IconValue ion_ios_star_outline = new IconValue("ion-ios-star-outline", '\uF4B2');
    public static IconValue ion_ios_stopwatch = new IconValue("ion-ios-stopwatch", '\uF4B5');
    public static IconValue ion_ios_stopwatch_outline = new IconValue("ion-ios-stopwatch-outline", '\uF4B4');
    public static IconValue ion_ios_sunny = new IconValue("ion-ios-sunny", '\uF4B7');
    public static IconValue ion_ios_sunny_outline = new IconValue("ion-ios-sunny-outline", '\uF4B6');
    public static IconValue ion_ios_telephone = new IconValue("ion-ios-telephone", '\uF4B9');
    public static IconValue ion_ios_telephone_outline = new IconValue("ion-ios-telephone-outline", '\uF4B8');
    public static IconValue ion_ios_tennisball = new IconValue("ion-ios-tennisball", '\uF4BB');
    public static IconValue ion_ios_tennisball_outline = new IconValue("ion-ios-tennisball-outline", '\uF4BA');
    public static IconValue ion_ios_thunderstorm = new IconValue("ion-ios-thunderstorm", '\uF4BD');
    public static IconValue ion_ios_thunderstorm_outline = new IconValue("ion-ios-thunderstorm-outline", '\uF4BC');
    public static IconValue ion_ios_time = new IconValue("ion-ios-time", '\uF4BF');
    public static IconValue ion_ios_time_outline = new IconValue("ion-ios-time-outline", '\uF4BE');
    public static IconValue ion_ios_timer = new IconValue("ion-ios-timer", '\uF4C1');
    public static IconValue ion_ios_timer_outline = new IconValue("ion-ios-timer-outline", '\uF4C0');
    public static IconValue ion_ios_toggle = new IconValue("ion-ios-toggle", '\uF4C3');
    public static IconValue ion_ios_toggle_outline = new IconValue("ion-ios-toggle-outline", '\uF4C2');
    public static IconValue ion_ios_trash = new IconValue("ion-ios-trash", '\uF4C5');
    public static IconValue ion_ios_trash_outline = new IconValue("ion-ios-trash-outline", '\uF4C4');
    public static IconValue ion_ios_undo = new IconValue("ion-ios-undo", '\uF4C7');
    public static IconValue ion_ios_undo_outline = new IconValue("ion-ios-undo-outline", '\uF4C6');
    public static IconValue ion_ios_unlocked = new IconValue("ion-ios-unlocked", '\uF4C9');
    public static IconValue ion_ios_unlocked_outline = new IconValue("ion-ios-unlocked-outline", '\uF4C8');
    public static IconValue ion_ios_upload = new IconValue("ion-ios-upload", '\uF4CB');
    public static IconValue ion_ios_upload_outline = new IconValue("ion-ios-upload-outline", '\uF4CA');
    public static IconValue ion_ios_videocam = new IconValue("ion-ios-videocam", '\uF4CD');
    public static IconValue ion_ios_videocam_outline = new IconValue("ion-ios-videocam-outline", '\uF4CC');
    /// <summary>
    /// ios volume_high is F4CE and volume_low is F4CF, so the high level holds the lower value.
    /// Code stepping between the two must select them by field rather than by comparing values.
    /// </summary>
    public static IconValue ion_ios_volume_high = new IconValue("ion-ios-volume-high", '\uF4CE');
    public static IconValue ion_ios_volume_low = new IconValue("ion-ios-volume-low", '\uF4CF');
    public static IconValue ion_ios_wineglass = new IconValue("ion-ios-wineglass", '\uF4D1');
    public static IconValue ion_ios_wineglass_outline = new IconValue("ion-ios-wineglass-outline", '\uF4D0');
    public static IconValue ion_ios_world = new IconValue("ion-ios-world", '\uF4D3');
    public static IconValue ion_ios_world_outline = new IconValue("ion-ios-world-outline", '\uF4D2');
    /// <summary>
    /// ion_ipad, ion_iphone and ion_ipod use F1F9 to F1FB. They follow the ios block only because
    /// "ipad" sorts after "ios", and their values belong to the base set's F1xx and F2xx blocks,
    /// not to the F3xx and F4xx blocks of the ios entries.
    /// </summary>
    public static IconValue ion_ipad = new IconValue("ion-ipad", '\uF1F9');
    public static IconValue ion_iphone = new IconValue("ion-iphone", '\uF1FA');
    public static IconValue ion_ipod = new IconValue("ion-ipod", '\uF1FB');
    public static IconValue ion_jet = new IconValue("ion-jet", '\uF295');
    public static IconValue ion_key = new IconValue("ion-key", '\uF296');
    public static IconValue ion_knife = new IconValue("ion-knife", '\uF297');
    public static IconValue ion_laptop = new IconValue("ion-laptop", '\uF1FC');
    public static IconValue ion_leaf = new IconValue("ion-leaf", '\uF1FD');
    public static IconValue ion_levels = new IconValue("ion-levels", '\uF298');
    public static IconValue ion_lightbulb = new IconValue("ion-lightbulb", '\uF299');
    public static IconValue ion_link = new IconValue("ion-link", '\uF1FE');
    /// <summary>
    /// The four loading entries load_a to load_d hold the consecutive values F29A to F29D. They are
    /// only four static glyphs in this table. Any spinning or cycling through them would have to be
    /// done by the code that draws them.
    /// </summary>
    public static IconValue ion_load_a = new IconValue("ion-load-a", '\uF29A');
    public static IconValue ion_load_b = new IconValue("ion-load-b", '\uF29B');
    public static IconValue ion_load_c = new IconValue("ion-load-c", '\uF29C');
    public static IconValue ion_load_d = new IconValue("ion-load-d", '\uF29D');
    public static IconValue ion_location = new IconValue("ion-location", '\uF1FF');
    /// <summary>
    /// ion_lock_combination at F4D4 is among the highest values in the table, while ion_locked
    /// right below it is F200. The android lock (F392) and ios locked (F458) are further, separate
    /// glyphs with similar names.
    /// </summary>
    public static IconValue ion_lock_combination = new IconValue("ion-lock-combination", '\uF4D4');
    public static IconValue ion_locked = new IconValue("ion-locked", '\uF200');
    public static IconValue ion_log_in = new IconValue("ion-log-in", '\uF29E');
    public static IconValue ion_log_out = new IconValue("ion-log-out", '\uF29F');
    public static IconValue ion_loop = new IconValue("ion-loop", '\uF201');
    public static IconValue ion_magnet = new IconValue("ion-magnet", '\uF2A0');
    public static IconValue ion_male = new IconValue("ion-male", '\uF2A1');
    public static IconValue ion_man = new IconValue("ion-man", '\uF202');
    public static IconValue ion_map = new IconValue("ion-map", '\uF203');
    public static IconValue ion_medkit = new IconValue("ion-medkit", '\uF2A2');
    public static IconValue ion_merge = new IconValue("ion-merge", '\uF33F');
    /// <summary>
    /// ion_mic_a, ion_mic_b and ion_mic_c hold F204 to F206 in letter order. ion_minus,
    /// minus_circled and minus_round follow at F209, F207 and F208, in the same base-highest layout
    /// as the checkmark trio.
    /// </summary>
    public static IconValue ion_mic_a = new IconValue("ion-mic-a", '\uF204');
    public static IconValue ion_mic_b = new IconValue("ion-mic-b", '\uF205');
    public static IconValue ion_mic_c = new IconValue("ion-mic-c", '\uF206');
    public static IconValue ion_minus = new IconValue("ion-minus", '\uF209');
    public static IconValue ion_minus_circled = new IconValue("ion-minus-circled", '\uF207');
    public static IconValue ion_minus_round = new IconValue("ion-minus-round", '\uF208');
    public static IconValue ion_model_s = new IconValue("ion-model-s", '\uF2C1');
    public static IconValue ion_monitor = new IconValue("ion-monitor", '\uF20A');
    public static IconValue ion_more = new IconValue("ion-more", '\uF20B');
    public static IconValue ion_mouse = new IconValue("ion-mouse", '\uF340');
    public static IconValue ion_music_note = new IconValue("ion-music-note", '\uF20C');
    public static IconValue ion_navicon = new IconValue("ion-navicon", '\uF20E');
    public static IconValue ion_navicon_round = new IconValue("ion-navicon-round", '\uF20D');
    public static IconValue ion_navigate = new IconValue("ion-navigate", '\uF2A3');
    public static IconValue ion_network = new IconValue("ion-network", '\uF341');
    public static IconValue ion_no_smoking = new IconValue("ion-no-smoking", '\uF2C2');
    public static IconValue ion_nuclear = new IconValue("ion-nuclear", '\uF2A4');
    public static IconValue ion_outlet = new IconValue("ion-outlet", '\uF342');
    public static IconValue ion_paintbrush = new IconValue("ion-paintbrush", '\uF4D5');
    public static IconValue ion_paintbucket = new IconValue("ion-paintbucket", '\uF4D6');
    public static IconValue ion_paper_airplane = new IconValue("ion-paper-airplane", '\uF2C3');
    public static IconValue ion_paperclip = new IconValue("ion-paperclip", '\uF20F');
    public static IconValue ion_pause = new IconValue("ion-pause", '\uF210');
    /// <summary>
    /// ion_person is F213, person_add is F211 and person_stalker is F212, so the base again holds
    /// the top value of its group. The android and ios person fields are separate glyphs with their
    /// own values.
    /// </summary>
    public static IconValue ion_person = new IconValue("ion-person", '\uF213');
    public static IconValue ion_person_add = new IconValue("ion-person-add", '\uF211');
    public static IconValue ion_person_stalker = new IconValue("ion-person-stalker", '\uF212');
    public static IconValue ion_pie_graph = new IconValue("ion-pie-graph", '\uF2A5');
    public static IconValue ion_pin = new IconValue("ion-pin", '\uF2A6');
    public static IconValue ion_pinpoint = new IconValue("ion-pinpoint", '\uF2A7');
    public static IconValue ion_pizza = new IconValue("ion-pizza", '\uF2A8');
    public static IconValue ion_plane = new IconValue("ion-plane", '\uF214');
    public static IconValue ion_planet = new IconValue("ion-planet", '\uF343');
    public static IconValue ion_play = new IconValue("ion-play", '\uF215');
    public static IconValue ion_playstation = new IconValue("ion-playstation", '\uF30A');
    public static IconValue ion_plus = new IconValue("ion-plus", '\uF218');
    public static IconValue ion_plus_circled = new IconValue("ion-plus-circled", '\uF216');
    public static IconValue ion_plus_round = new IconValue("ion-plus-round", '\uF217');
    public static IconValue ion_podium = new IconValue("ion-podium", '\uF344');
    public static IconValue ion_pound = new IconValue("ion-pound", '\uF219');
    public static IconValue ion_power = new IconValue("ion-power", '\uF2A9');
    public static IconValue ion_pricetag = new IconValue("ion-pricetag", '\uF2AA');
    public static IconValue ion_pricetags = new IconValue("ion-pricetags", '\uF2AB');
    public static IconValue ion_printer = new IconValue("ion-printer", '\uF21A');
    public static IconValue ion_pull_request = new IconValue("ion-pull-request", '\uF345');
    public static IconValue ion_qr_scanner = new IconValue("ion-qr-scanner", '\uF346');
    public static IconValue ion_quote = new IconValue("ion-quote", '\uF347');
    public static IconValue ion_radio_waves = new IconValue("ion-radio-waves", '\uF2AC');
    public static IconValue ion_record = new IconValue("ion-record", '\uF21B');
    public static IconValue ion_refresh = new IconValue("ion-refresh", '\uF21C');
    /// <summary>
    /// reply_all (F21D) sorts after reply (F21E) yet holds the lower value, the same inversion as
    /// android done and done_all. ion_reply_all is the field to read for the multi-recipient glyph.
    /// </summary>
    public static IconValue ion_reply = new IconValue("ion-reply", '\uF21E');
    public static IconValue ion_reply_all = new IconValue("ion-reply-all", '\uF21D');
    public static IconValue ion_ribbon_a = new IconValue("ion-ribbon-a", '\uF348');
    public static IconValue ion_ribbon_b = new IconValue("ion-ribbon-b", '\uF349');
    public static IconValue ion_sad = new IconValue("ion-sad", '\uF34A');
    public static IconValue ion_sad_outline = new IconValue("ion-sad-outline", '\uF4D7');
    public static IconValue ion_scissors = new IconValue("ion-scissors", '\uF34B');
    public static IconValue ion_search = new IconValue("ion-search", '\uF21F');
    public static IconValue ion_settings = new IconValue("ion-settings", '\uF2AD');
    public static IconValue ion_share = new IconValue("ion-share", '\uF220');
    public static IconValue ion_shuffle = new IconValue("ion-shuffle", '\uF221');
    public static IconValue ion_skip_backward = new IconValue("ion-skip-backward", '\uF222');
    public static IconValue ion_skip_forward = new IconValue("ion-skip-forward", '\uF223');
    /// <summary>
    /// The ion_social_ entries begin here and run through ion_social_youtube_outline. Most pairs
    /// give _outline the base value minus one, as with android at F225 and android_outline at F224.
    /// freebsd_devil, markdown, nodejs, octocat, python, sass and tux have no outline form. Each
    /// entry stores the service or symbol name only as text; nothing here links to the service.
    /// </summary>
    public static IconValue ion_social_android = new IconValue("ion-social-android", '\uF225');
    public static IconValue ion_social_android_outline = new IconValue("ion-social-android-outline", '\uF224');
    public static IconValue ion_social_angular = new IconValue("ion-social-angular", '\uF4D9');
    public static IconValue ion_social_angular_outline = new IconValue("ion-social-angular-outline", '\uF4D8');
    public static IconValue ion_social_apple = new IconValue("ion-social-apple", '\uF227');
    public static IconValue ion_social_apple_outline = new IconValue("ion-social-apple-outline", '\uF226');
    public static IconValue ion_social_bitcoin = new IconValue("ion-social-bitcoin", '\uF2AF');
    public static IconValue ion_social_bitcoin_outline = new IconValue("ion-social-bitcoin-outline", '\uF2AE');
    public static IconValue ion_social_buffer = new IconValue("ion-social-buffer", '\uF229');
    public static IconValue ion_social_buffer_outline = new IconValue("ion-social-buffer-outline", '\uF228');
    public static IconValue ion_social_chrome = new IconValue("ion-social-chrome", '\uF4DB');
    public static IconValue ion_social_chrome_outline = new IconValue("ion-social-chrome-outline", '\uF4DA');
    public static IconValue ion_social_codepen = new IconValue("ion-social-codepen", '\uF4DD');
    public static IconValue ion_social_codepen_outline = new IconValue("ion-social-codepen-outline", '\uF4DC');
    public static IconValue ion_social_css3 = new IconValue("ion-social-css3", '\uF4DF');
    public static IconValue ion_social_css3_outline = new IconValue("ion-social-css3-outline", '\uF4DE');
    public static IconValue ion_social_designernews = new IconValue("ion-social-designernews", '\uF22B');
    public static IconValue ion_social_designernews_outline = new IconValue("ion-social-designernews-outline", '\uF22A');
    public static IconValue ion_social_dribbble = new IconValue("ion-social-dribbble", '\uF22D');
    public static IconValue ion_social_dribbble_outline = new IconValue("ion-social-dribbble-outline", '\uF22C');
    public static IconValue ion_social_dropbox = new IconValue("ion-social-dropbox", '\uF22F');
    public static IconValue ion_social_dropbox_outline = new IconValue("ion-social-dropbox-outline", '\uF22E');
    /// <summary>
    /// The currency entries euro (F4E1), usd (F353) and yen (F4F2), each with an outline one below,
    /// sit in the social group by name only. Their values are scattered across two blocks, so a
    /// currency picker needs a field per currency.
    /// </summary>
    public static IconValue ion_social_euro = new IconValue("ion-social-euro", '\uF4E1');
    public static IconValue ion_social_euro_outline = new IconValue("ion-social-euro-outline", '\uF4E0');
    public static IconValue ion_social_facebook = new IconValue("ion-social-facebook", '\uF231');
    public static IconValue ion_social_facebook_outline = new IconValue("ion-social-facebook-outline", '\uF230');
    public static IconValue ion_social_foursquare = new IconValue("ion-social-foursquare", '\uF34D');
    public static IconValue ion_social_foursquare_outline = new IconValue("ion-social-foursquare-outline", '\uF34C');
    public static IconValue ion_social_freebsd_devil = new IconValue("ion-social-freebsd-devil", '\uF2C4');
    public static IconValue ion_social_github = new IconValue("ion-social-github", '\uF233');
    public static IconValue ion_social_github_outline = new IconValue("ion-social-github-outline", '\uF232');
    /// <summary>
    /// ion_social_google (F34F) and ion_social_googleplus (F235) are unrelated values despite the
    /// shared prefix. Prefix matching on the name strings would pull in both.
    /// </summary>
    public static IconValue ion_social_google = new IconValue("ion-social-google", '\uF34F');
    public static IconValue ion_social_google_outline = new IconValue("ion-social-google-outline", '\uF34E');
    public static IconValue ion_social_googleplus = new IconValue("ion-social-googleplus", '\uF235');
    public static IconValue ion_social_googleplus_outline = new IconValue("ion-social-googleplus-outline", '\uF234');
    public static IconValue ion_social_hackernews = new IconValue("ion-social-hackernews", '\uF237');
    public static IconValue ion_social_hackernews_outline = new IconValue("ion-social-hackernews-outline", '\uF236');
    public static IconValue ion_social_html5 = new IconValue("ion-social-html5", '\uF4E3');
    public static IconValue ion_social_html5_outline = new IconValue("ion-social-html5-outline", '\uF4E2');
    public static IconValue ion_social_instagram = new IconValue("ion-social-instagram", '\uF351');
    public static IconValue ion_social_instagram_outline = new IconValue("ion-social-instagram-outline", '\uF350');
    public static IconValue ion_social_javascript = new IconValue("ion-social-javascript", '\uF4E5');
    public static IconValue ion_social_javascript_outline = new IconValue("ion-social-javascript-outline", '\uF4E4');
    public static IconValue ion_social_linkedin = new IconValue("ion-social-linkedin", '\uF239');
    public static IconValue ion_social_linkedin_outline = new IconValue("ion-social-linkedin-outline", '\uF238');
    public static IconValue ion_social_markdown = new IconValue("ion-social-markdown", '\uF4E6');
    public static IconValue ion_social_nodejs = new IconValue("ion-social-nodejs", '\uF4E7');
    public static IconValue ion_social_octocat = new IconValue("ion-social-octocat", '\uF4E8');
    public static IconValue ion_social_pinterest = new IconValue("ion-social-pinterest", '\uF2B1');
    public static IconValue ion_social_pinterest_outline = new IconValue("ion-social-pinterest-outline", '\uF2B0');
    public static IconValue ion_social_python = new IconValue("ion-social-python", '\uF4E9');
    public static IconValue ion_social_reddit = new IconValue("ion-social-reddit", '\uF23B');
    public static IconValue ion_social_reddit_outline = new IconValue("ion-social-reddit-outline", '\uF23A');
    public static IconValue ion_social_rss = new IconValue("ion-social-rss", '\uF23D');
    public static IconValue ion_social_rss_outline = new IconValue("ion-social-rss-outline", '\uF23C');
    public static IconValue ion_social_sass = new IconValue("ion-social-sass", '\uF4EA');
    public static IconValue ion_social_skype = new IconValue("ion-social-skype", '\uF23F');
    public static IconValue ion_social_skype_outline = new IconValue("ion-social-skype-outline", '\uF23E');
    public static IconValue ion_social_snapchat = new IconValue("ion-social-snapchat", '\uF4EC');
    public static IconValue ion_social_snapchat_outline = new IconValue("ion-social-snapchat-outline", '\uF4EB');
    public static IconValue ion_social_tumblr = new IconValue("ion-social-tumblr", '\uF241');
    public static IconValue ion_social_tumblr_outline = new IconValue("ion-social-tumblr-outline", '\uF240');
    public static IconValue ion_social_tux = new IconValue("ion-social-tux", '\uF2C5');
    public static IconValue ion_social_twitch = new IconValue("ion-social-twitch", '\uF4EE');
    public static IconValue ion_social_twitch_outline = new IconValue("ion-social-twitch-outline", '\uF4ED');
    public static IconValue ion_social_twitter = new IconValue("ion-social-twitter", '\uF243');
    public static IconValue ion_social_twitter_outline = new IconValue("ion-social-twitter-outline", '\uF242');
    public static IconValue ion_social_usd = new IconValue("ion-social-usd", '\uF353');
    public static IconValue ion_social_usd_outline = new IconValue("ion-social-usd-outline", '\uF352');
    public static IconValue ion_social_vimeo = new IconValue("ion-social-vimeo", '\uF245');
    public static IconValue ion_social_vimeo_outline = new IconValue("ion-social-vimeo-outline", '\uF244');
    public static IconValue ion_social_whatsapp = new IconValue("ion-social-whatsapp", '\uF4F0');
    public static IconValue ion_social_whatsapp_outline = new IconValue("ion-social-whatsapp-outline", '\uF4EF');
    public static IconValue ion_social_windows = new IconValue("ion-social-windows", '\uF247');
    public static IconValue ion_social_windows_outline = new IconValue("ion-social-windows-outline", '\uF246');
    public static IconValue ion_social_wordpress = new IconValue("ion-social-wordpress", '\uF249');
    public static IconValue ion_social_wordpress_outline = new IconValue("ion-social-wordpress-outline", '\uF248');
    public static IconValue ion_social_yahoo = new IconValue("ion-social-yahoo", '\uF24B');
    public static IconValue ion_social_yahoo_outline = new IconValue("ion-social-yahoo-outline", '\uF24A');
    public static IconValue ion_social_yen = new IconValue("ion-social-yen", '\uF4F2');
    public static IconValue ion_social_yen_outline = new IconValue("ion-social-yen-outline", '\uF4F1');
    public static IconValue ion_social_youtube = new IconValue("ion-social-youtube", '\uF24D');
    public static IconValue ion_social_youtube_outline = new IconValue("ion-social-youtube-outline", '\uF24C');
    /// <summary>
    /// ion_soup_can follows the social block in sort order, F4F4 with soup_can_outline at F4F3. The
    /// entries after it are unprefixed base-set names again, up to the end of the table.
    /// </summary>
    public static IconValue ion_soup_can = new IconValue("ion-soup-can", '\uF4F4');
    public static IconValue ion_soup_can_outline = new IconValue("ion-soup-can-outline", '\uF4F3');
    public static IconValue ion_speakerphone = new IconValue("ion-speakerphone", '\uF2B2');
    public static IconValue ion_speedometer = new IconValue("ion-speedometer", '\uF2B3');
    public static IconValue ion_spoon = new IconValue("ion-spoon", '\uF2B4');
    public static IconValue ion_star = new IconValue("ion-star", '\uF24E');
    public static IconValue ion_stats_bars = new IconValue("ion-stats-bars", '\uF2B5');
    public static IconValue ion_steam = new IconValue("ion-steam", '\uF30B');
    public static IconValue ion_stop = new IconValue("ion-stop", '\uF24F');
    public static IconValue ion_thermometer = new IconValue("ion-thermometer", '\uF2B6');
    /// <summary>
    /// thumbsdown (F250) and thumbsup (F251) are adjacent values in name order. A rating control
    /// can read the two fields directly; it does not need to compute one from the other.
    /// </summary>
    public static IconValue ion_thumbsdown = new IconValue("ion-thumbsdown", '\uF250');
    public static IconValue ion_thumbsup = new IconValue("ion-thumbsup", '\uF251');
    /// <summary>
    /// ion_toggle is F355 and toggle_filled is F354, so the filled form is one below the plain one.
    /// This is the opposite way round from ion_ios_toggle (F4C3) and ios toggle_outline (F4C2),
    /// where the plain form is filled and the outline is lower.
    /// </summary>
    public static IconValue ion_toggle = new IconValue("ion-toggle", '\uF355');
    public static IconValue ion_toggle_filled = new IconValue("ion-toggle-filled", '\uF354');
    public static IconValue ion_transgender = new IconValue("ion-transgender", '\uF4F5');
    public static IconValue ion_trash_a = new IconValue("ion-trash-a", '\uF252');
    public static IconValue ion_trash_b = new IconValue("ion-trash-b", '\uF253');
    public static IconValue ion_trophy = new IconValue("ion-trophy", '\uF356');
    public static IconValue ion_tshirt = new IconValue("ion-tshirt", '\uF4F7');
    public static IconValue ion_tshirt_outline = new IconValue("ion-tshirt-outline", '\uF4F6');
    public static IconValue ion_umbrella = new IconValue("ion-umbrella", '\uF2B7');
    public static IconValue ion_university = new IconValue("ion-university", '\uF357');
    public static IconValue ion_unlocked = new IconValue("ion-unlocked", '\uF254');
    public static IconValue ion_upload = new IconValue("ion-upload", '\uF255');
    public static IconValue ion_usb = new IconValue("ion-usb", '\uF2B8');
    public static IconValue ion_videocamera = new IconValue("ion-videocamera", '\uF256');
    /// <summary>
    /// The four unprefixed volume entries high, low, medium and mute use the consecutive values
    /// F257 to F25A in name order. That order is not loudness order, since medium comes after low.
    /// </summary>
    public static IconValue ion_volume_high = new IconValue("ion-volume-high", '\uF257');
    public static IconValue ion_volume_low = new IconValue("ion-volume-low", '\uF258');
    public static IconValue ion_volume_medium = new IconValue("ion-volume-medium", '\uF259');
    public static IconValue ion_volume_mute = new IconValue("ion-volume-mute", '\uF25A');
    public static IconValue ion_wand = new IconValue("ion-wand", '\uF358');
    public static IconValue ion_waterdrop = new IconValue("ion-waterdrop", '\uF25B');
    public static IconValue ion_wifi = new IconValue("ion-wifi", '\uF25C');
    public static IconValue ion_wineglass = new IconValue("ion-wineglass", '\uF2B9');
    public static IconValue ion_woman = new IconValue("ion-woman", '\uF25D');
    public static IconValue ion_wrench = new IconValue("ion-wrench", '\uF2BA');
    public static IconValue ion_xbox = new IconValue("ion-xbox", '\uF30C');
}

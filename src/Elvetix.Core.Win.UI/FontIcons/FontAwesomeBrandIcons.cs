/*
 * Gives readable names to single UTF-16 characters in the Private Use Area, so UI code can name an
 * icon glyph instead of writing its escape sequence. Every member is a public const char, so
 * callers read values directly; there is no instance, no initialization step, no required call
 * order and no mutable state. A character here has no meaning of its own: it shows the intended
 * picture only when drawn with a font that puts icon glyphs at these code points, and any other
 * font will usually draw a placeholder box or nothing. Every value lies between U+F000 and U+F8FF,
 * inside the Private Use Area that ends at U+F8FF.
 */
namespace Elvetix.Core.Win.UI.FontIcons
{
	/// <summary>
	/// Because the class is static, it cannot be instantiated or inherited. Members are reached as
	/// FontAwesomeBrandIcons.fab_apple, or by bare name after a using static directive. Because
	/// they are const, the compiler copies each value into the calling assembly. A changed code
	/// point therefore reaches another assembly only after that assembly is rebuilt against this
	/// one.
	/// </summary>
	public static class FontAwesomeBrandIcons
	{
		/// <summary>
		/// Identifiers carry a fab_ prefix, and here the prefix also makes the name legal: a C#
		/// identifier cannot begin with a digit, so 500px alone would not compile. The trailing
		/// comment pairs the escape's hex digits, f26e, with the hyphenated name. The compiler
		/// ignores that text, so a mismatch between the comment and the escape would go unnoticed.
		/// </summary>
		public const char fab_500px = '\uf26e'; //"f26e_500px"

		/// <summary>
		/// Hyphens in the hyphenated names become underscores, because a hyphen is not allowed in a
		/// C# identifier: accessible-icon turns into fab_accessible_icon. Reversing the rule
		/// recovers the name in the trailing comment. Drop fab_ and turn underscores back into
		/// hyphens, so fab_d_and_d gives d-and-d and fab_itch_io gives itch-io.
		/// </summary>
		public const char fab_accessible_icon = '\uf368'; //"f368_accessible-icon"

		public const char fab_accusoft = '\uf369'; //"f369_accusoft"

		public const char fab_acquisitions_incorporated = '\uf6af'; //"f6af_acquisitions-incorporated"

		public const char fab_adn = '\uf170'; //"f170_adn"

		public const char fab_adobe = '\uf778'; //"f778_adobe"

		public const char fab_adversal = '\uf36a'; //"f36a_adversal"

		public const char fab_affiliatetheme = '\uf36b'; //"f36b_affiliatetheme"

		/// <summary>
		/// A char holds one UTF-16 code unit, so only code points up to U+FFFF can be written as a
		/// char constant. A glyph at a higher code point would need a surrogate pair, and therefore
		/// a string rather than a char, which the member type used throughout this class cannot
		/// hold.
		/// </summary>
		public const char fab_airbnb = '\uf834'; //"f834_airbnb"

		public const char fab_algolia = '\uf36c'; //"f36c_algolia"

		public const char fab_alipay = '\uf642'; //"f642_alipay"

		public const char fab_amazon = '\uf270'; //"f270_amazon"

		public const char fab_amazon_pay = '\uf42c'; //"f42c_amazon-pay"

		public const char fab_amilia = '\uf36d'; //"f36d_amilia"

		public const char fab_android = '\uf17b'; //"f17b_android"

		public const char fab_angellist = '\uf209'; //"f209_angellist"

		public const char fab_angrycreative = '\uf36e'; //"f36e_angrycreative"

		public const char fab_angular = '\uf420'; //"f420_angular"

		public const char fab_app_store = '\uf36f'; //"f36f_app-store"

		public const char fab_app_store_ios = '\uf370'; //"f370_app-store-ios"

		public const char fab_apper = '\uf371'; //"f371_apper"

		public const char fab_apple = '\uf179'; //"f179_apple"

		public const char fab_apple_pay = '\uf415'; //"f415_apple-pay"

		public const char fab_artstation = '\uf77a'; //"f77a_artstation"

		public const char fab_asymmetrik = '\uf372'; //"f372_asymmetrik"

		public const char fab_atlassian = '\uf77b'; //"f77b_atlassian"

		public const char fab_audible = '\uf373'; //"f373_audible"

		public const char fab_autoprefixer = '\uf41c'; //"f41c_autoprefixer"

		public const char fab_avianex = '\uf374'; //"f374_avianex"

		public const char fab_aviato = '\uf421'; //"f421_aviato"

		public const char fab_aws = '\uf375'; //"f375_aws"

		public const char fab_bandcamp = '\uf2d5'; //"f2d5_bandcamp"

		public const char fab_battle_net = '\uf835'; //"f835_battle-net"

		public const char fab_behance = '\uf1b4'; //"f1b4_behance"

		public const char fab_behance_square = '\uf1b5'; //"f1b5_behance-square"

		public const char fab_bimobject = '\uf378'; //"f378_bimobject"

		public const char fab_bitbucket = '\uf171'; //"f171_bitbucket"

		public const char fab_bitcoin = '\uf379'; //"f379_bitcoin"

		public const char fab_bity = '\uf37a'; //"f37a_bity"

		public const char fab_black_tie = '\uf27e'; //"f27e_black-tie"

		public const char fab_blackberry = '\uf37b'; //"f37b_blackberry"

		public const char fab_blogger = '\uf37c'; //"f37c_blogger"

		public const char fab_blogger_b = '\uf37d'; //"f37d_blogger-b"

		public const char fab_bluetooth = '\uf293'; //"f293_bluetooth"

		public const char fab_bluetooth_b = '\uf294'; //"f294_bluetooth-b"

		public const char fab_bootstrap = '\uf836'; //"f836_bootstrap"

		public const char fab_btc = '\uf15a'; //"f15a_btc"

		public const char fab_buffer = '\uf837'; //"f837_buffer"

		public const char fab_buromobelexperte = '\uf37f'; //"f37f_buromobelexperte"

		public const char fab_buysellads = '\uf20d'; //"f20d_buysellads"

		public const char fab_canadian_maple_leaf = '\uf785'; //"f785_canadian-maple-leaf"

		public const char fab_cc_amazon_pay = '\uf42d'; //"f42d_cc-amazon-pay"

		public const char fab_cc_amex = '\uf1f3'; //"f1f3_cc-amex"

		public const char fab_cc_apple_pay = '\uf416'; //"f416_cc-apple-pay"

		public const char fab_cc_diners_club = '\uf24c'; //"f24c_cc-diners-club"

		public const char fab_cc_discover = '\uf1f2'; //"f1f2_cc-discover"

		public const char fab_cc_jcb = '\uf24b'; //"f24b_cc-jcb"

		public const char fab_cc_mastercard = '\uf1f1'; //"f1f1_cc-mastercard"

		public const char fab_cc_paypal = '\uf1f4'; //"f1f4_cc-paypal"

		public const char fab_cc_stripe = '\uf1f5'; //"f1f5_cc-stripe"

		public const char fab_cc_visa = '\uf1f0'; //"f1f0_cc-visa"

		public const char fab_centercode = '\uf380'; //"f380_centercode"

		public const char fab_centos = '\uf789'; //"f789_centos"

		public const char fab_chrome = '\uf268'; //"f268_chrome"

		public const char fab_chromecast = '\uf838'; //"f838_chromecast"

		public const char fab_cloudscale = '\uf383'; //"f383_cloudscale"

		public const char fab_cloudsmith = '\uf384'; //"f384_cloudsmith"

		public const char fab_cloudversify = '\uf385'; //"f385_cloudversify"

		public const char fab_codepen = '\uf1cb'; //"f1cb_codepen"

		public const char fab_codiepie = '\uf284'; //"f284_codiepie"

		public const char fab_confluence = '\uf78d'; //"f78d_confluence"

		public const char fab_connectdevelop = '\uf20e'; //"f20e_connectdevelop"

		public const char fab_contao = '\uf26d'; //"f26d_contao"

		public const char fab_cpanel = '\uf388'; //"f388_cpanel"

		public const char fab_creative_commons = '\uf25e'; //"f25e_creative-commons"

		public const char fab_creative_commons_by = '\uf4e7'; //"f4e7_creative-commons-by"

		public const char fab_creative_commons_nc = '\uf4e8'; //"f4e8_creative-commons-nc"

		public const char fab_creative_commons_nc_eu = '\uf4e9'; //"f4e9_creative-commons-nc-eu"

		public const char fab_creative_commons_nc_jp = '\uf4ea'; //"f4ea_creative-commons-nc-jp"

		public const char fab_creative_commons_nd = '\uf4eb'; //"f4eb_creative-commons-nd"

		public const char fab_creative_commons_pd = '\uf4ec'; //"f4ec_creative-commons-pd"

		public const char fab_creative_commons_pd_alt = '\uf4ed'; //"f4ed_creative-commons-pd-alt"

		public const char fab_creative_commons_remix = '\uf4ee'; //"f4ee_creative-commons-remix"

		public const char fab_creative_commons_sa = '\uf4ef'; //"f4ef_creative-commons-sa"

		public const char fab_creative_commons_sampling = '\uf4f0'; //"f4f0_creative-commons-sampling"

		public const char fab_creative_commons_sampling_plus = '\uf4f1'; //"f4f1_creative-commons-sampling-plus"

		public const char fab_creative_commons_share = '\uf4f2'; //"f4f2_creative-commons-share"

		public const char fab_creative_commons_zero = '\uf4f3'; //"f4f3_creative-commons-zero"

		public const char fab_critical_role = '\uf6c9'; //"f6c9_critical-role"

		public const char fab_css3 = '\uf13c'; //"f13c_css3"

		public const char fab_css3_alt = '\uf38b'; //"f38b_css3-alt"

		public const char fab_cuttlefish = '\uf38c'; //"f38c_cuttlefish"

		public const char fab_d_and_d = '\uf38d'; //"f38d_d-and-d"

		public const char fab_d_and_d_beyond = '\uf6ca'; //"f6ca_d-and-d-beyond"

		public const char fab_dashcube = '\uf210'; //"f210_dashcube"

		public const char fab_delicious = '\uf1a5'; //"f1a5_delicious"

		public const char fab_deploydog = '\uf38e'; //"f38e_deploydog"

		public const char fab_deskpro = '\uf38f'; //"f38f_deskpro"

		public const char fab_dev = '\uf6cc'; //"f6cc_dev"

		public const char fab_deviantart = '\uf1bd'; //"f1bd_deviantart"

		public const char fab_dhl = '\uf790'; //"f790_dhl"

		public const char fab_diaspora = '\uf791'; //"f791_diaspora"

		public const char fab_digg = '\uf1a6'; //"f1a6_digg"

		public const char fab_digital_ocean = '\uf391'; //"f391_digital-ocean"

		public const char fab_discord = '\uf392'; //"f392_discord"

		public const char fab_discourse = '\uf393'; //"f393_discourse"

		public const char fab_dochub = '\uf394'; //"f394_dochub"

		public const char fab_docker = '\uf395'; //"f395_docker"

		public const char fab_draft2digital = '\uf396'; //"f396_draft2digital"

		public const char fab_dribbble = '\uf17d'; //"f17d_dribbble"

		public const char fab_dribbble_square = '\uf397'; //"f397_dribbble-square"

		public const char fab_dropbox = '\uf16b'; //"f16b_dropbox"

		public const char fab_drupal = '\uf1a9'; //"f1a9_drupal"

		public const char fab_dyalog = '\uf399'; //"f399_dyalog"

		public const char fab_earlybirds = '\uf39a'; //"f39a_earlybirds"

		public const char fab_ebay = '\uf4f4'; //"f4f4_ebay"

		public const char fab_edge = '\uf282'; //"f282_edge"

		public const char fab_elementor = '\uf430'; //"f430_elementor"

		public const char fab_ello = '\uf5f1'; //"f5f1_ello"

		public const char fab_ember = '\uf423'; //"f423_ember"

		public const char fab_empire = '\uf1d1'; //"f1d1_empire"

		public const char fab_envira = '\uf299'; //"f299_envira"

		public const char fab_erlang = '\uf39d'; //"f39d_erlang"

		public const char fab_ethereum = '\uf42e'; //"f42e_ethereum"

		public const char fab_etsy = '\uf2d7'; //"f2d7_etsy"

		public const char fab_evernote = '\uf839'; //"f839_evernote"

		public const char fab_expeditedssl = '\uf23e'; //"f23e_expeditedssl"

		public const char fab_facebook = '\uf09a'; //"f09a_facebook"

		public const char fab_facebook_f = '\uf39e'; //"f39e_facebook-f"

		public const char fab_facebook_messenger = '\uf39f'; //"f39f_facebook-messenger"

		public const char fab_facebook_square = '\uf082'; //"f082_facebook-square"

		public const char fab_fantasy_flight_games = '\uf6dc'; //"f6dc_fantasy-flight-games"

		public const char fab_fedex = '\uf797'; //"f797_fedex"

		public const char fab_fedora = '\uf798'; //"f798_fedora"

		public const char fab_figma = '\uf799'; //"f799_figma"

		public const char fab_firefox = '\uf269'; //"f269_firefox"

		public const char fab_first_order = '\uf2b0'; //"f2b0_first-order"

		public const char fab_first_order_alt = '\uf50a'; //"f50a_first-order-alt"

		public const char fab_firstdraft = '\uf3a1'; //"f3a1_firstdraft"

		public const char fab_flickr = '\uf16e'; //"f16e_flickr"

		public const char fab_flipboard = '\uf44d'; //"f44d_flipboard"

		public const char fab_fly = '\uf417'; //"f417_fly"

		public const char fab_font_awesome = '\uf2b4'; //"f2b4_font-awesome"

		public const char fab_font_awesome_alt = '\uf35c'; //"f35c_font-awesome-alt"

		public const char fab_font_awesome_flag = '\uf425'; //"f425_font-awesome-flag"

		public const char fab_font_awesome_logo_full = '\uf4e6'; //"f4e6_font-awesome-logo-full"

		public const char fab_fonticons = '\uf280'; //"f280_fonticons"

		public const char fab_fonticons_fi = '\uf3a2'; //"f3a2_fonticons-fi"

		public const char fab_fort_awesome = '\uf286'; //"f286_fort-awesome"

		public const char fab_fort_awesome_alt = '\uf3a3'; //"f3a3_fort-awesome-alt"

		public const char fab_forumbee = '\uf211'; //"f211_forumbee"

		public const char fab_foursquare = '\uf180'; //"f180_foursquare"

		public const char fab_free_code_camp = '\uf2c5'; //"f2c5_free-code-camp"

		public const char fab_freebsd = '\uf3a4'; //"f3a4_freebsd"

		public const char fab_fulcrum = '\uf50b'; //"f50b_fulcrum"

		public const char fab_galactic_republic = '\uf50c'; //"f50c_galactic-republic"

		public const char fab_galactic_senate = '\uf50d'; //"f50d_galactic-senate"

		public const char fab_get_pocket = '\uf265'; //"f265_get-pocket"

		public const char fab_gg = '\uf260'; //"f260_gg"

		public const char fab_gg_circle = '\uf261'; //"f261_gg-circle"

		public const char fab_git = '\uf1d3'; //"f1d3_git"

		public const char fab_git_alt = '\uf841'; //"f841_git-alt"

		public const char fab_git_square = '\uf1d2'; //"f1d2_git-square"

		public const char fab_github = '\uf09b'; //"f09b_github"

		public const char fab_github_alt = '\uf113'; //"f113_github-alt"

		public const char fab_github_square = '\uf092'; //"f092_github-square"

		public const char fab_gitkraken = '\uf3a6'; //"f3a6_gitkraken"

		public const char fab_gitlab = '\uf296'; //"f296_gitlab"

		public const char fab_gitter = '\uf426'; //"f426_gitter"

		public const char fab_glide = '\uf2a5'; //"f2a5_glide"

		public const char fab_glide_g = '\uf2a6'; //"f2a6_glide-g"

		public const char fab_gofore = '\uf3a7'; //"f3a7_gofore"

		public const char fab_goodreads = '\uf3a8'; //"f3a8_goodreads"

		public const char fab_goodreads_g = '\uf3a9'; //"f3a9_goodreads-g"

		public const char fab_google = '\uf1a0'; //"f1a0_google"

		public const char fab_google_drive = '\uf3aa'; //"f3aa_google-drive"

		public const char fab_google_play = '\uf3ab'; //"f3ab_google-play"

		public const char fab_google_plus = '\uf2b3'; //"f2b3_google-plus"

		public const char fab_google_plus_g = '\uf0d5'; //"f0d5_google-plus-g"

		public const char fab_google_plus_square = '\uf0d4'; //"f0d4_google-plus-square"

		public const char fab_google_wallet = '\uf1ee'; //"f1ee_google-wallet"

		public const char fab_gratipay = '\uf184'; //"f184_gratipay"

		public const char fab_grav = '\uf2d6'; //"f2d6_grav"

		public const char fab_gripfire = '\uf3ac'; //"f3ac_gripfire"

		public const char fab_grunt = '\uf3ad'; //"f3ad_grunt"

		public const char fab_gulp = '\uf3ae'; //"f3ae_gulp"

		public const char fab_hacker_news = '\uf1d4'; //"f1d4_hacker-news"

		public const char fab_hacker_news_square = '\uf3af'; //"f3af_hacker-news-square"

		public const char fab_hackerrank = '\uf5f7'; //"f5f7_hackerrank"

		public const char fab_hips = '\uf452'; //"f452_hips"

		public const char fab_hire_a_helper = '\uf3b0'; //"f3b0_hire-a-helper"

		public const char fab_hooli = '\uf427'; //"f427_hooli"

		public const char fab_hornbill = '\uf592'; //"f592_hornbill"

		public const char fab_hotjar = '\uf3b1'; //"f3b1_hotjar"

		public const char fab_houzz = '\uf27c'; //"f27c_houzz"

		public const char fab_html5 = '\uf13b'; //"f13b_html5"

		public const char fab_hubspot = '\uf3b2'; //"f3b2_hubspot"

		/// <summary>
		/// Because each member is a compile-time constant, it can be used where C# demands a
		/// constant. Examples are a case label in a switch over a char, the default of an optional
		/// parameter, or an attribute argument. A static readonly field could not appear in those
		/// places.
		/// </summary>
		public const char fab_imdb = '\uf2d8'; //"f2d8_imdb"

		public const char fab_instagram = '\uf16d'; //"f16d_instagram"

		public const char fab_intercom = '\uf7af'; //"f7af_intercom"

		public const char fab_internet_explorer = '\uf26b'; //"f26b_internet-explorer"

		public const char fab_invision = '\uf7b0'; //"f7b0_invision"

		public const char fab_ioxhost = '\uf208'; //"f208_ioxhost"

		public const char fab_itch_io = '\uf83a'; //"f83a_itch-io"

		public const char fab_itunes = '\uf3b4'; //"f3b4_itunes"

		public const char fab_itunes_note = '\uf3b5'; //"f3b5_itunes-note"

		public const char fab_java = '\uf4e4'; //"f4e4_java"

		public const char fab_jedi_order = '\uf50e'; //"f50e_jedi-order"

		public const char fab_jenkins = '\uf3b6'; //"f3b6_jenkins"

		public const char fab_jira = '\uf7b1'; //"f7b1_jira"

		public const char fab_joget = '\uf3b7'; //"f3b7_joget"

		public const char fab_joomla = '\uf1aa'; //"f1aa_joomla"

		public const char fab_js = '\uf3b8'; //"f3b8_js"

		public const char fab_js_square = '\uf3b9'; //"f3b9_js-square"

		public const char fab_jsfiddle = '\uf1cc'; //"f1cc_jsfiddle"

		public const char fab_kaggle = '\uf5fa'; //"f5fa_kaggle"

		public const char fab_keybase = '\uf4f5'; //"f4f5_keybase"

		public const char fab_keycdn = '\uf3ba'; //"f3ba_keycdn"

		public const char fab_kickstarter = '\uf3bb'; //"f3bb_kickstarter"

		public const char fab_kickstarter_k = '\uf3bc'; //"f3bc_kickstarter-k"

		public const char fab_korvue = '\uf42f'; //"f42f_korvue"

		public const char fab_laravel = '\uf3bd'; //"f3bd_laravel"

		public const char fab_lastfm = '\uf202'; //"f202_lastfm"

		public const char fab_lastfm_square = '\uf203'; //"f203_lastfm-square"

		public const char fab_leanpub = '\uf212'; //"f212_leanpub"

		public const char fab_less = '\uf41d'; //"f41d_less"

		public const char fab_line = '\uf3c0'; //"f3c0_line"

		public const char fab_linkedin = '\uf08c'; //"f08c_linkedin"

		public const char fab_linkedin_in = '\uf0e1'; //"f0e1_linkedin-in"

		public const char fab_linode = '\uf2b8'; //"f2b8_linode"

		public const char fab_linux = '\uf17c'; //"f17c_linux"

		public const char fab_lyft = '\uf3c3'; //"f3c3_lyft"

		public const char fab_magento = '\uf3c4'; //"f3c4_magento"

		public const char fab_mailchimp = '\uf59e'; //"f59e_mailchimp"

		public const char fab_mandalorian = '\uf50f'; //"f50f_mandalorian"

		public const char fab_markdown = '\uf60f'; //"f60f_markdown"

		public const char fab_mastodon = '\uf4f6'; //"f4f6_mastodon"

		public const char fab_maxcdn = '\uf136'; //"f136_maxcdn"

		public const char fab_medapps = '\uf3c6'; //"f3c6_medapps"

		public const char fab_medium = '\uf23a'; //"f23a_medium"

		public const char fab_medium_m = '\uf3c7'; //"f3c7_medium-m"

		public const char fab_medrt = '\uf3c8'; //"f3c8_medrt"

		public const char fab_meetup = '\uf2e0'; //"f2e0_meetup"

		public const char fab_megaport = '\uf5a3'; //"f5a3_megaport"

		public const char fab_mendeley = '\uf7b3'; //"f7b3_mendeley"

		public const char fab_microsoft = '\uf3ca'; //"f3ca_microsoft"

		public const char fab_mix = '\uf3cb'; //"f3cb_mix"

		public const char fab_mixcloud = '\uf289'; //"f289_mixcloud"

		public const char fab_mizuni = '\uf3cc'; //"f3cc_mizuni"

		public const char fab_modx = '\uf285'; //"f285_modx"

		public const char fab_monero = '\uf3d0'; //"f3d0_monero"

		public const char fab_napster = '\uf3d2'; //"f3d2_napster"

		public const char fab_neos = '\uf612'; //"f612_neos"

		public const char fab_nimblr = '\uf5a8'; //"f5a8_nimblr"

		public const char fab_nintendo_switch = '\uf418'; //"f418_nintendo-switch"

		public const char fab_node = '\uf419'; //"f419_node"

		public const char fab_node_js = '\uf3d3'; //"f3d3_node-js"

		public const char fab_npm = '\uf3d4'; //"f3d4_npm"

		public const char fab_ns8 = '\uf3d5'; //"f3d5_ns8"

		public const char fab_nutritionix = '\uf3d6'; //"f3d6_nutritionix"

		public const char fab_odnoklassniki = '\uf263'; //"f263_odnoklassniki"

		public const char fab_odnoklassniki_square = '\uf264'; //"f264_odnoklassniki-square"

		public const char fab_old_republic = '\uf510'; //"f510_old-republic"

		public const char fab_opencart = '\uf23d'; //"f23d_opencart"

		public const char fab_openid = '\uf19b'; //"f19b_openid"

		public const char fab_opera = '\uf26a'; //"f26a_opera"

		public const char fab_optin_monster = '\uf23c'; //"f23c_optin-monster"

		public const char fab_osi = '\uf41a'; //"f41a_osi"

		public const char fab_page4 = '\uf3d7'; //"f3d7_page4"

		public const char fab_pagelines = '\uf18c'; //"f18c_pagelines"

		public const char fab_palfed = '\uf3d8'; //"f3d8_palfed"

		public const char fab_patreon = '\uf3d9'; //"f3d9_patreon"

		public const char fab_paypal = '\uf1ed'; //"f1ed_paypal"

		public const char fab_penny_arcade = '\uf704'; //"f704_penny-arcade"

		public const char fab_periscope = '\uf3da'; //"f3da_periscope"

		public const char fab_phabricator = '\uf3db'; //"f3db_phabricator"

		public const char fab_phoenix_framework = '\uf3dc'; //"f3dc_phoenix-framework"

		public const char fab_phoenix_squadron = '\uf511'; //"f511_phoenix-squadron"

		public const char fab_php = '\uf457'; //"f457_php"

		public const char fab_pied_piper = '\uf2ae'; //"f2ae_pied-piper"

		public const char fab_pied_piper_alt = '\uf1a8'; //"f1a8_pied-piper-alt"

		public const char fab_pied_piper_hat = '\uf4e5'; //"f4e5_pied-piper-hat"

		public const char fab_pied_piper_pp = '\uf1a7'; //"f1a7_pied-piper-pp"

		public const char fab_pinterest = '\uf0d2'; //"f0d2_pinterest"

		public const char fab_pinterest_p = '\uf231'; //"f231_pinterest-p"

		public const char fab_pinterest_square = '\uf0d3'; //"f0d3_pinterest-square"

		public const char fab_playstation = '\uf3df'; //"f3df_playstation"

		public const char fab_product_hunt = '\uf288'; //"f288_product-hunt"

		public const char fab_pushed = '\uf3e1'; //"f3e1_pushed"

		public const char fab_python = '\uf3e2'; //"f3e2_python"

		public const char fab_qq = '\uf1d6'; //"f1d6_qq"

		public const char fab_quinscape = '\uf459'; //"f459_quinscape"

		public const char fab_quora = '\uf2c4'; //"f2c4_quora"

		public const char fab_r_project = '\uf4f7'; //"f4f7_r-project"

		public const char fab_raspberry_pi = '\uf7bb'; //"f7bb_raspberry-pi"

		public const char fab_ravelry = '\uf2d9'; //"f2d9_ravelry"

		public const char fab_react = '\uf41b'; //"f41b_react"

		public const char fab_reacteurope = '\uf75d'; //"f75d_reacteurope"

		public const char fab_readme = '\uf4d5'; //"f4d5_readme"

		public const char fab_rebel = '\uf1d0'; //"f1d0_rebel"

		public const char fab_red_river = '\uf3e3'; //"f3e3_red-river"

		public const char fab_reddit = '\uf1a1'; //"f1a1_reddit"

		public const char fab_reddit_alien = '\uf281'; //"f281_reddit-alien"

		public const char fab_reddit_square = '\uf1a2'; //"f1a2_reddit-square"

		public const char fab_redhat = '\uf7bc'; //"f7bc_redhat"

		public const char fab_renren = '\uf18b'; //"f18b_renren"

		public const char fab_replyd = '\uf3e6'; //"f3e6_replyd"

		public const char fab_researchgate = '\uf4f8'; //"f4f8_researchgate"

		public const char fab_resolving = '\uf3e7'; //"f3e7_resolving"

		public const char fab_rev = '\uf5b2'; //"f5b2_rev"

		public const char fab_rocketchat = '\uf3e8'; //"f3e8_rocketchat"

		public const char fab_rockrms = '\uf3e9'; //"f3e9_rockrms"

		public const char fab_safari = '\uf267'; //"f267_safari"

		public const char fab_salesforce = '\uf83b'; //"f83b_salesforce"

		public const char fab_sass = '\uf41e'; //"f41e_sass"

		public const char fab_schlix = '\uf3ea'; //"f3ea_schlix"

		public const char fab_scribd = '\uf28a'; //"f28a_scribd"

		public const char fab_searchengin = '\uf3eb'; //"f3eb_searchengin"

		public const char fab_sellcast = '\uf2da'; //"f2da_sellcast"

		public const char fab_sellsy = '\uf213'; //"f213_sellsy"

		public const char fab_servicestack = '\uf3ec'; //"f3ec_servicestack"

		public const char fab_shirtsinbulk = '\uf214'; //"f214_shirtsinbulk"

		public const char fab_shopware = '\uf5b5'; //"f5b5_shopware"

		public const char fab_simplybuilt = '\uf215'; //"f215_simplybuilt"

		public const char fab_sistrix = '\uf3ee'; //"f3ee_sistrix"

		public const char fab_sith = '\uf512'; //"f512_sith"

		public const char fab_sketch = '\uf7c6'; //"f7c6_sketch"

		public const char fab_skyatlas = '\uf216'; //"f216_skyatlas"

		public const char fab_skype = '\uf17e'; //"f17e_skype"

		public const char fab_slack = '\uf198'; //"f198_slack"

		public const char fab_slack_hash = '\uf3ef'; //"f3ef_slack-hash"

		public const char fab_slideshare = '\uf1e7'; //"f1e7_slideshare"

		public const char fab_snapchat = '\uf2ab'; //"f2ab_snapchat"

		public const char fab_snapchat_ghost = '\uf2ac'; //"f2ac_snapchat-ghost"

		public const char fab_snapchat_square = '\uf2ad'; //"f2ad_snapchat-square"

		public const char fab_soundcloud = '\uf1be'; //"f1be_soundcloud"

		public const char fab_sourcetree = '\uf7d3'; //"f7d3_sourcetree"

		public const char fab_speakap = '\uf3f3'; //"f3f3_speakap"

		public const char fab_speaker_deck = '\uf83c'; //"f83c_speaker-deck"

		public const char fab_spotify = '\uf1bc'; //"f1bc_spotify"

		public const char fab_squarespace = '\uf5be'; //"f5be_squarespace"

		public const char fab_stack_exchange = '\uf18d'; //"f18d_stack-exchange"

		public const char fab_stack_overflow = '\uf16c'; //"f16c_stack-overflow"

		public const char fab_stackpath = '\uf842'; //"f842_stackpath"

		public const char fab_staylinked = '\uf3f5'; //"f3f5_staylinked"

		public const char fab_steam = '\uf1b6'; //"f1b6_steam"

		public const char fab_steam_square = '\uf1b7'; //"f1b7_steam-square"

		public const char fab_steam_symbol = '\uf3f6'; //"f3f6_steam-symbol"

		public const char fab_sticker_mule = '\uf3f7'; //"f3f7_sticker-mule"

		public const char fab_strava = '\uf428'; //"f428_strava"

		public const char fab_stripe = '\uf429'; //"f429_stripe"

		public const char fab_stripe_s = '\uf42a'; //"f42a_stripe-s"

		public const char fab_studiovinari = '\uf3f8'; //"f3f8_studiovinari"

		public const char fab_stumbleupon = '\uf1a4'; //"f1a4_stumbleupon"

		public const char fab_stumbleupon_circle = '\uf1a3'; //"f1a3_stumbleupon-circle"

		public const char fab_superpowers = '\uf2dd'; //"f2dd_superpowers"

		public const char fab_supple = '\uf3f9'; //"f3f9_supple"

		public const char fab_suse = '\uf7d6'; //"f7d6_suse"

		public const char fab_symfony = '\uf83d'; //"f83d_symfony"

		public const char fab_teamspeak = '\uf4f9'; //"f4f9_teamspeak"

		public const char fab_telegram = '\uf2c6'; //"f2c6_telegram"

		public const char fab_telegram_plane = '\uf3fe'; //"f3fe_telegram-plane"

		public const char fab_tencent_weibo = '\uf1d5'; //"f1d5_tencent-weibo"

		public const char fab_the_red_yeti = '\uf69d'; //"f69d_the-red-yeti"

		public const char fab_themeco = '\uf5c6'; //"f5c6_themeco"

		public const char fab_themeisle = '\uf2b2'; //"f2b2_themeisle"

		public const char fab_think_peaks = '\uf731'; //"f731_think-peaks"

		public const char fab_trade_federation = '\uf513'; //"f513_trade-federation"

		public const char fab_trello = '\uf181'; //"f181_trello"

		public const char fab_tripadvisor = '\uf262'; //"f262_tripadvisor"

		public const char fab_tumblr = '\uf173'; //"f173_tumblr"

		public const char fab_tumblr_square = '\uf174'; //"f174_tumblr-square"

		public const char fab_twitch = '\uf1e8'; //"f1e8_twitch"

		public const char fab_twitter = '\uf099'; //"f099_twitter"

		public const char fab_twitter_square = '\uf081'; //"f081_twitter-square"

		public const char fab_typo3 = '\uf42b'; //"f42b_typo3"

		public const char fab_uber = '\uf402'; //"f402_uber"

		public const char fab_ubuntu = '\uf7df'; //"f7df_ubuntu"

		public const char fab_uikit = '\uf403'; //"f403_uikit"

		public const char fab_uniregistry = '\uf404'; //"f404_uniregistry"

		public const char fab_untappd = '\uf405'; //"f405_untappd"

		public const char fab_ups = '\uf7e0'; //"f7e0_ups"

		public const char fab_usb = '\uf287'; //"f287_usb"

		public const char fab_usps = '\uf7e1'; //"f7e1_usps"

		public const char fab_ussunnah = '\uf407'; //"f407_ussunnah"

		public const char fab_vaadin = '\uf408'; //"f408_vaadin"

		public const char fab_viacoin = '\uf237'; //"f237_viacoin"

		public const char fab_viadeo = '\uf2a9'; //"f2a9_viadeo"

		public const char fab_viadeo_square = '\uf2aa'; //"f2aa_viadeo-square"

		public const char fab_viber = '\uf409'; //"f409_viber"

		public const char fab_vimeo = '\uf40a'; //"f40a_vimeo"

		public const char fab_vimeo_square = '\uf194'; //"f194_vimeo-square"

		public const char fab_vimeo_v = '\uf27d'; //"f27d_vimeo-v"

		public const char fab_vine = '\uf1ca'; //"f1ca_vine"

		public const char fab_vk = '\uf189'; //"f189_vk"

		public const char fab_vnv = '\uf40b'; //"f40b_vnv"

		public const char fab_vuejs = '\uf41f'; //"f41f_vuejs"

		public const char fab_waze = '\uf83f'; //"f83f_waze"

		public const char fab_weebly = '\uf5cc'; //"f5cc_weebly"

		public const char fab_weibo = '\uf18a'; //"f18a_weibo"

		public const char fab_weixin = '\uf1d7'; //"f1d7_weixin"

		public const char fab_whatsapp = '\uf232'; //"f232_whatsapp"

		public const char fab_whatsapp_square = '\uf40c'; //"f40c_whatsapp-square"

		public const char fab_whmcs = '\uf40d'; //"f40d_whmcs"

		public const char fab_wikipedia_w = '\uf266'; //"f266_wikipedia-w"

		public const char fab_windows = '\uf17a'; //"f17a_windows"

		public const char fab_wix = '\uf5cf'; //"f5cf_wix"

		public const char fab_wizards_of_the_coast = '\uf730'; //"f730_wizards-of-the-coast"

		public const char fab_wolf_pack_battalion = '\uf514'; //"f514_wolf-pack-battalion"

		public const char fab_wordpress = '\uf19a'; //"f19a_wordpress"

		public const char fab_wordpress_simple = '\uf411'; //"f411_wordpress-simple"

		public const char fab_wpbeginner = '\uf297'; //"f297_wpbeginner"

		public const char fab_wpexplorer = '\uf2de'; //"f2de_wpexplorer"

		public const char fab_wpforms = '\uf298'; //"f298_wpforms"

		public const char fab_wpressr = '\uf3e4'; //"f3e4_wpressr"

		public const char fab_xbox = '\uf412'; //"f412_xbox"

		public const char fab_xing = '\uf168'; //"f168_xing"

		public const char fab_xing_square = '\uf169'; //"f169_xing-square"

		public const char fab_y_combinator = '\uf23b'; //"f23b_y-combinator"

		public const char fab_yahoo = '\uf19e'; //"f19e_yahoo"

		public const char fab_yammer = '\uf840'; //"f840_yammer"

		public const char fab_yandex = '\uf413'; //"f413_yandex"

		public const char fab_yandex_international = '\uf414'; //"f414_yandex-international"

		public const char fab_yarn = '\uf7e3'; //"f7e3_yarn"

		public const char fab_yelp = '\uf1e9'; //"f1e9_yelp"

		public const char fab_yoast = '\uf2b1'; //"f2b1_yoast"

		public const char fab_youtube = '\uf167'; //"f167_youtube"

		public const char fab_youtube_square = '\uf431'; //"f431_youtube-square"

		public const char fab_zhihu = '\uf63f'; //"f63f_zhihu"
	}
}

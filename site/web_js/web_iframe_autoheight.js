// Sets an iframe's height to its content height: doReSize("iframe id"), called repeatedly by the generated pages.
function doReSize(id){var f=document.getElementById(id);if(!f)return;try{var d=f.contentDocument||f.contentWindow.document;if(d&&d.body){var h=d.body.scrollHeight;if(h>0)f.style.height=h+"px";}}catch(e){}}
